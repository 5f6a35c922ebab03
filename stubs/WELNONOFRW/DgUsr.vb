' Stands in for the framework library WELNONOFRW (TTDeveloper): the debug user object, which a
' page declares and never uses.
Namespace WELNONOFRW.FRW.TTDeveloper
    Public Class DgUsr
    End Class
End Namespace
