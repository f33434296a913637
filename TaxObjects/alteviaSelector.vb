''' <summary>
''' The base of every year's catalog: what the catalog's constructors set, and what COM callers
''' read of it through ISelector.
''' </summary>
Public MustInherit Class alteviaSelector
    Implements ISelector

    Protected mLic As LicCheck
    Protected mDemo As Boolean
    Protected mRegion As pbTaxObjId
    Protected mRevision As String
    Protected mTaxYear As Integer
    Protected mHelpFile As String
    Protected mCatalogRevisions As List(Of ICatalogRevision)

    Public MustOverride Function SelectByEffectivityDate(ByVal ObjId As pbTaxObjId, ByVal EffDate As Date) As ITaxObject Implements ISelector.SelectByEffectivityDate
    Public MustOverride Function SelectByImplementationDate(ByVal ObjId As pbTaxObjId, ByVal ImpDate As Date) As ITaxObject Implements ISelector.SelectByImplementationDate

    ''' <summary>
    ''' The licensed start: the catalog calls it once mLic is made.
    ''' </summary>
    Protected Sub Initialize()
        PbInitialize()
    End Sub
    ''' <summary>
    ''' The start without a licence: an empty revision list, which the catalog replaces with its own.
    ''' </summary>
    Protected Sub PbInitialize()
        mCatalogRevisions = New List(Of ICatalogRevision)
    End Sub
    ''' <summary>
    ''' With a licence check, its answer. Without one, only a demo selector passes, and only for its
    ''' own region.
    ''' </summary>
    Protected Function IsValid(ByVal ObjId As pbTaxObjId) As Boolean
        If mLic IsNot Nothing Then Return mLic.IsValid(ObjId)
        Return mDemo AndAlso ObjId = mRegion
    End Function

    Public ReadOnly Property Revision As String Implements ISelector.Revision
        Get
            Return mRevision
        End Get
    End Property
    Public ReadOnly Property TaxYear As Integer Implements ISelector.TaxYear
        Get
            Return mTaxYear
        End Get
    End Property
    Public ReadOnly Property HelpFile As String Implements ISelector.HelpFile
        Get
            Return mHelpFile
        End Get
    End Property
    Public ReadOnly Property Revisions As List(Of ICatalogRevision) Implements ISelector.Revisions
        Get
            Return mCatalogRevisions
        End Get
    End Property
End Class
