Namespace OM_CustInfo

    Public Class OM_MedBenefit
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
