''' <summary>
''' General helpers shared by the site's pages.
''' </summary>
Public Class GenFunction

    ''' <summary>
    ''' The value as a date, written in the given format.
    ''' </summary>
    Public Function GetDateString(ByVal Value As Object, ByVal Format As String) As String
        Return CDate(Value).ToString(Format)
    End Function

End Class
