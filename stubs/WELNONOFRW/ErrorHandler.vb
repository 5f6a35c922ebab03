' Stands in for the framework library WELNONOFRW (TTErrorHandler): the error handler object,
' through which a page reaches the error log and the error text.
Namespace WELNONOFRW.FRW.TTErrorHandler
    Public Class ErrorHandler
        Public Class ExceptionManager
            Inherits Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager
        End Class

        Public Class TTException
            Inherits Global.WELNONOFRW.FRW.TTErrorHandler.TTException
        End Class
    End Class
End Namespace
