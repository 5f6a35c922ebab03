Namespace DAL_CustInfo

    Public Class DAL_AcctEnq
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
