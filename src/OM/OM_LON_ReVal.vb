Namespace OM_CustInfo

    Public Class OM_LON_ReVal
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "AcctID")
        End Sub

    End Class

End Namespace
