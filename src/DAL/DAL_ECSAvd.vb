Namespace DAL_CustInfo

    Public Class DAL_ECSAvd
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
