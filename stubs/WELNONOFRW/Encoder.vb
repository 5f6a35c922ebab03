' Stands in for the framework library WELNONOFRW (TTDeveloper): encoding of free-text remarks
' so that they travel and show as plain text.
Namespace WELNONOFRW.FRW.TTDeveloper
    Public Class Encoder
        Public Function Encode(ByVal StrText As String) As String
            Return System.Net.WebUtility.HtmlEncode(StrText)
        End Function

        Public Function Decode(ByVal StrText As String) As String
            Return System.Net.WebUtility.HtmlDecode(StrText)
        End Function
    End Class
End Namespace
