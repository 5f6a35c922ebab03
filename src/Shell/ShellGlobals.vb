''' <summary>
''' Members the pages use unqualified. A module member of the root namespace is found before the
''' Microsoft.VisualBasic.DateFormat enum.
''' </summary>
Public Module ShellGlobals

    ''' <summary>Whether a page appends to evDateTime instead of replacing it when it stamps a request (it does not).</summary>
    Public blnOmWriteXML As Boolean

    Public ReadOnly Property DateFormat As String
        Get
            Return Global_asax.DateFormat
        End Get
    End Property

End Module
