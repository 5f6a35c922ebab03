Namespace OM_CustInfo

    Public Class OM_Billupdation
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo", "Year", "Desig", "Month")
        End Sub

    End Class

End Namespace
