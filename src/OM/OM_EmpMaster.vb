Namespace OM_CustInfo

    Public Class OM_EmpMaster
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("EmpType", "EmpNo")
        End Sub

    End Class

End Namespace
