Namespace OM_CustInfo

    Public Class OM_PerBenefit
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
