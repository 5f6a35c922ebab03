''' <summary>
''' Members the pages use unqualified. A module member of the root namespace is found before the
''' Microsoft.VisualBasic.DateFormat enum.
''' </summary>
Public Module ShellGlobals

    ''' <summary>The Append argument a page gives FnChangeColValues when it stamps evDateTime on a request: False, the stamp replaces the last one.</summary>
    Public blnOmWriteXML As Boolean

    Public ReadOnly Property DateFormat As String
        Get
            Return Global_asax.DateFormat
        End Get
    End Property

End Module
