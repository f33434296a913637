''' <summary>
''' A withholding calculator, as the selectors return it.
''' </summary>
Public Interface ITaxObject
End Interface
