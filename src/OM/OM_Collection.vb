Namespace OM_CustInfo

    Public Class OM_Collection
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_Collection), "FilePath", "Purpose")
        End Sub

    End Class

End Namespace
