Namespace CUS.OM

    Public Class clsOM_CusDirDet
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "CusID")
        End Sub

    End Class

End Namespace
