Namespace OM_CustInfo

    Public Class OM_EmpCareer
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo")
        End Sub

    End Class

End Namespace
