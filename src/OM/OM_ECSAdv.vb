Namespace OM_CustInfo

    Public Class OM_ECSAdv
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_ECSAvd), "FilePath", "Purpose")
        End Sub

    End Class

End Namespace
