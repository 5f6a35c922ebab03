Namespace OM_CustInfo

    Public Class OM_Transfer
        Inherits WELNONO.OMCore.OMInvestmentTxn

        Public Sub New()
            MyBase.New("CHKForIDH", "OprID", "BusnDt", "InsGrpID")
        End Sub

    End Class

End Namespace
