Namespace OM_CustInfo

    Public Class OM_CCRPritaLix
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "ForIDH", "NumDD")
        End Sub

    End Class

End Namespace
