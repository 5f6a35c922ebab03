Namespace OM_CustInfo

    Public Class OM_Purchase_1
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "PrdID", "AccountID")
        End Sub

    End Class

End Namespace
