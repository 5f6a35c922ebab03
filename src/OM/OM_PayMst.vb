Namespace OM_CustInfo

    Public Class OM_PayMst
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
