Namespace DAL_CustInfo

    Public Class DAL_Nach_umnrno
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
