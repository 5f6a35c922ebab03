Namespace OM_CustInfo

    Public Class OM_PritaLix
        Inherits WELNONO.OMCore.OMAccountTxn

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH")
        End Sub

    End Class

End Namespace
