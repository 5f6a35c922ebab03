Namespace OM_CustInfo

    Public Class OM_AcctEnq
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_AcctEnq), "FilePath", "Purpose")
        End Sub

    End Class

End Namespace
