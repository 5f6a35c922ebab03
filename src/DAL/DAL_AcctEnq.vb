Namespace DAL_CustInfo

    ''' <summary>Required in each row: the account and the enquiry period.</summary>
    Public Class DAL_AcctEnq
        Inherits WELNONO.OMCore.DALUpload

        Public Sub New()
            MyBase.New("AcctID", "FromDt", "ToDt")
        End Sub

    End Class

End Namespace
