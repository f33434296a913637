''' <summary>
''' One entry of a catalog's revision history, as the catalogs fill it in.
''' </summary>
Public Class AlteviaCatalogRevision
    Implements ICatalogRevision

    Public Property Note As String Implements ICatalogRevision.Note
    Public Property ImplementationDate As Date Implements ICatalogRevision.ImplementationDate
    Public Property EffectiveDate As Date Implements ICatalogRevision.EffectiveDate
    Public Property ReleaseDate As Date Implements ICatalogRevision.ReleaseDate
    Public Property RevisionCode As String Implements ICatalogRevision.RevisionCode
End Class
