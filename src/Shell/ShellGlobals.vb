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

    ''' <summary>The date and time a page stamps on a request: the date in the given format, two spaces, then the
    ''' time of day as TimeSpan text (e.g. "17/12/2026  14:07:09.1234567"), both from one read of the clock.</summary>
    Public Function FnDateTimeStamp(ByVal StrDateFormat As String) As String
        Dim dtNow As DateTime = Now
        Return Format(dtNow.Date, StrDateFormat) & "  " & dtNow.TimeOfDay.ToString
    End Function

End Module
