Namespace CustInfo.OM

    Public Class OM_Selling
        Inherits WELNONO.OMCore.OMInvestmentTxn

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH")
        End Sub

    End Class

End Namespace
