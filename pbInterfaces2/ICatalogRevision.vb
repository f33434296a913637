''' <summary>
''' One entry of a catalog's revision history.
''' </summary>
Public Interface ICatalogRevision
    Property Note As String
    Property ImplementationDate As Date
    Property EffectiveDate As Date
    Property ReleaseDate As Date
    Property RevisionCode As String
End Interface
