' Stands in for the framework library WELNONOFRW (CBS_Config): the configuration object, which
' pages create and never call.
Namespace WELNONOFRW.FRW.CBS_Config
    Public Class CBS_Config
    End Class
End Namespace
