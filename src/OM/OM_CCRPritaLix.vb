Namespace OM_CustInfo

    Public Class OM_CCRPritaLix
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH", "NoOfDD")
        End Sub

    End Class

End Namespace
