Namespace OM_CustInfo

    ''' <summary>Dividend payments: a transaction keyed as the page keys it (operating branch, operation, business date, transaction id, fetch flag).</summary>
    Public Class OM_DivPayLdgr
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH")
        End Sub

    End Class

End Namespace
