Namespace OM_CustInfo

    Public Class OM_MonBenefit
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
