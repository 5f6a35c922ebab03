Namespace OM_CustInfo

    Public Class OM_EmpLeave
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo", "LeaveID", "LevTyp", "BalDt")
        End Sub

    End Class

End Namespace
