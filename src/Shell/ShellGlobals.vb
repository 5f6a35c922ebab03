''' <summary>
''' Members the pages use unqualified. A module member of the root namespace is found before the
''' Microsoft.VisualBasic.DateFormat enum.
''' </summary>
Public Module ShellGlobals

    Public ReadOnly Property DateFormat As String
        Get
            Return Global_asax.DateFormat
        End Get
    End Property

End Module
