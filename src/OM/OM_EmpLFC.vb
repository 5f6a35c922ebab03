Namespace OM_CustInfo

    Public Class OM_EmpLFC
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("EmpNo", "BranchID", "BenefitID", "LFCSurrDt", "LFCSurrLEvTyp")
        End Sub

    End Class

End Namespace
