Namespace OM_CustInfo

    Public Class OM_CustomerMaster
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrId", "CusID")
        End Sub

    End Class

End Namespace
