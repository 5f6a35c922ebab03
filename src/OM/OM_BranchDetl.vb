Namespace OM_CustInfo

    Public Class OM_BranchDetl
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
