''' <summary>
''' The currency denominations of a transaction, as the DenomDet xml FnFormDenomXML builds.
''' </summary>
Public Class CyDenom
    Public Property DenomDet As String
End Class
