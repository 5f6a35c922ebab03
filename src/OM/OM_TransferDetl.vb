Namespace OM_CustInfo

    Public Class OM_TransferDetl
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("EmpNo")
        End Sub

    End Class

End Namespace
