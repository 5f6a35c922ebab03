Namespace OM_CustInfo

    Public Class OM_MultiInstrumentIssuance
        Inherits WELNONO.OMCore.OMScreen
    End Class

End Namespace
