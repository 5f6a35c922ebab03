''' <summary>
''' The grid under the project's name; the control itself is the global Grid.
''' </summary>
Public Class Grid
    Inherits Global.Grid
End Class
