Namespace OM_CustInfo

    Public Class OM_MultiInstrumentIssuance
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BusnDt", "InsgrpID")
        End Sub

    End Class

End Namespace
