Namespace OM_CustInfo

    Public Class OM_BuyingEntry
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("AcctID")
        End Sub

    End Class

End Namespace
