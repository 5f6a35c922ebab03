Namespace OM_CustInfo

    Public Class OM_Enquire
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_Enquire), "FilePath", "Purpose")
        End Sub

    End Class

End Namespace
