Namespace OM_CustInfo

    Public Class OM_Sales
        Inherits WELNONO.OMCore.OMInvestmentTxn

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH")
        End Sub

    End Class

End Namespace
