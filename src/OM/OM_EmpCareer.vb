Namespace OM_CustInfo

    Public Class OM_EmpCareer
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
