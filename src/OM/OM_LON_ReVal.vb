Namespace OM_CustInfo

    Public Class OM_LON_ReVal
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "AcctID")
        End Sub

        ''' <summary>"Yes" when the file (branch, file number) has re-validation data stored, the live record; else "No".</summary>
        Public Function FnViewDetl(ByVal StrBrID As String, ByVal StrAcctID As String) As String
            Return If(FnFindRow("L", StrBrID & "|" & StrAcctID) Is Nothing, "No", "Yes")
        End Function

    End Class

End Namespace
