Namespace OM_CustInfo

    Public Class OM_ECSAdv
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("FilePath", "Purpose")
        End Sub

    End Class

End Namespace
