Namespace DAL_CustInfo

    Public Class DAL_Cersai_Bulk
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
