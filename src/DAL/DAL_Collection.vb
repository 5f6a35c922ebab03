Namespace DAL_CustInfo

    ''' <summary>Required in each row: the account and the collection period.</summary>
    Public Class DAL_Collection
        Inherits WELNONO.OMCore.DALUpload

        Public Sub New()
            MyBase.New("AcctID", "FromDt", "ToDt")
        End Sub

    End Class

End Namespace
