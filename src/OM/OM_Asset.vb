Namespace OM_CustInfo

    Public Class OM_Asset
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "PrdID", "AccountID", "TransferBrID", "NewAccountID")
        End Sub

    End Class

End Namespace
