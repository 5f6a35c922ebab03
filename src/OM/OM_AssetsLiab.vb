Namespace OM_CustInfo

    Public Class OM_AssetsLiab
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "CusID")
        End Sub

    End Class

End Namespace
