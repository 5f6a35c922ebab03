Namespace OM_CustInfo

    Public Class OM_PayMst
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo")
        End Sub

    End Class

End Namespace
