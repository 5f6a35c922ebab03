Namespace Global

    ''' <summary>
    ''' Where a page finds its menu id, screen id, menu path and access rights in HdnPageQryStrVal
    ''' ("MID|SCR|MPT|ACR", 1-based), and the suffixes of the session keys that hold a screen's entity
    ''' variables and data set (screen id + suffix). Pages import it by this name.
    ''' </summary>
    Public Class appconfig

        Public Const MenuId As Integer = 1
        Public Const Screen As Integer = 2
        Public Const MenuPath As Integer = 3
        Public Const AccessRights As Integer = 4

        Public Class Enums
            Public Enum SessnVariables
                EntColl
                Dsflds
            End Enum
        End Class

    End Class

End Namespace
