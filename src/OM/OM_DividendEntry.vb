Namespace CustInfo.OM

    ''' <summary>Dividend entries of an opened share account.</summary>
    Public Class OM_DividendEntry
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID")
        End Sub

        ''' <summary>The account typed must be an opened share account; its branch, currency and product come from its opening.</summary>
        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "TXTAcctID" OrElse EventName <> "TextChanged" Then Return "-1"
            Dim StrAcctID As String = FnField(dsFlds, "AcctID")
            If String.IsNullOrEmpty(StrAcctID) Then Return "-1"
            Dim RowOpen As DataRow = WELNONO.OM_CustInfo.OM_CUSInstLdgr.FnFindOpening(StrAcctID)
            If RowOpen Is Nothing Then Return FnRefuse("Share account " & StrAcctID & " is not opened")
            WELNONO.OM_CustInfo.OM_CUSInstLdgr.ProcCopyAcct(dsFlds, RowOpen, "BrID", "DBrID", "DAcctID", "CyID", "PrdID")
            Return "-1"
        End Function

    End Class

End Namespace
