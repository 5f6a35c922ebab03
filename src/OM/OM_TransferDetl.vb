Namespace OM_CustInfo

    Public Class OM_TransferDetl
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
