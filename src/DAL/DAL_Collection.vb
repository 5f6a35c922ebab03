Namespace DAL_CustInfo

    Public Class DAL_Collection
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
