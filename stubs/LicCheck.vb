' Stand-in for the licence component, which is not to be had here. It authorizes nothing: IsValid
' always answers False, so a licensed catalog reaches only what needs no licence check.
Public Class LicCheck
    Sub New(ByVal LicPath As String)
    End Sub
    Public Function IsValid(ByVal ObjId As pbTaxObjId) As Boolean
        Return False
    End Function
End Class
