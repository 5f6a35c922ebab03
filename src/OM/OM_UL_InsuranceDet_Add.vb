Namespace OM_Loans

    Public Class OM_UL_InsuranceDet_Add
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
