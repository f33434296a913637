''' <summary>
''' What COM callers reach a catalog through: its selectors, and what its constructors set.
''' </summary>
Public Interface ISelector
    Function SelectByEffectivityDate(ByVal ObjId As pbTaxObjId, ByVal EffDate As Date) As ITaxObject
    Function SelectByImplementationDate(ByVal ObjId As pbTaxObjId, ByVal ImpDate As Date) As ITaxObject
    ReadOnly Property Revision As String
    ReadOnly Property TaxYear As Integer
    ReadOnly Property HelpFile As String
    ReadOnly Property Revisions As List(Of ICatalogRevision)
End Interface
