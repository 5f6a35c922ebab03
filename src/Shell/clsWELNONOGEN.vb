Namespace WELNONOGEN

    ''' <summary>
    ''' The pages' common object; they construct it and release it, nothing more.
    ''' </summary>
    Public Class clsWELNONOGEN
    End Class

End Namespace
