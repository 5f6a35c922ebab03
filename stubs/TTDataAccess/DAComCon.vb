' Stands in for the data access library TTDataAccess: the connection object, which pages
' create and never call.
Namespace TTDataAccess.FRW.TTDataAccess
    Public Class DAComCon
    End Class
End Namespace
