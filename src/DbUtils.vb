Namespace DbUtilsModule
  Public Class DbUtils
    ''' <summary>
    ''' This gives the date as a quoted SQL date literal, such as '2024-02-29', whatever the culture.
    ''' </summary>
    Public Shared Function FormatDate(ByVal DateValue As Date) As String
      Return "'" & DateValue.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "'"
    End Function
  End Class
End Namespace
