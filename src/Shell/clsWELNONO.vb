Namespace DAL_WELNONO

    ''' <summary>
    ''' The pages' data service object; they construct it and release it, nothing more.
    ''' </summary>
    Public Class clsWELNONO
    End Class

End Namespace
