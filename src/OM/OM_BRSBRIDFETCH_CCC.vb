Namespace OM_CustInfo

    Public Class OM_BRSBRIDFETCH_CCC
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_BRSBRIDFETCH_CCC), "FilePath", "Purpose")
        End Sub

    End Class

End Namespace
