' Stands in for the ComponentArt grid control library: the same grid as the global Grid, under
' the name one page declares it by.
Namespace ComponentArt.Web.UI
    Public Class Grid
        Inherits Global.Grid
    End Class
End Namespace
