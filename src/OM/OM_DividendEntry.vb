Namespace CustInfo.OM

    Public Class OM_DividendEntry
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID")
        End Sub

    End Class

End Namespace
