Namespace OM_CustInfo

    Public Class OM_OthBnkAcct
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrId", "CusId")
        End Sub

    End Class

End Namespace
