Namespace OM_CustInfo

    Public Class OM_DepreciationTransfer
        Inherits WELNONO.OMCore.OMAccountTxn

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID")
        End Sub

    End Class

End Namespace
