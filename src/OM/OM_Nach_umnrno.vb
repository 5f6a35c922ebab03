Namespace OM_CustInfo

    Public Class OM_Nach_umnrno
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_Nach_umnrno), "FilePath", "Purpose")
        End Sub

    End Class

End Namespace
