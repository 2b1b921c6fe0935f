Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web.Hosting
Imports System.Web.UI

''' <summary>Shared helpers of the pages: client scripts, dates and the error log.</summary>
Public Class GenFunction

    ''' <summary>Registers a script that runs in the browser after full and partial postbacks.
    ''' With addReady it waits for $(document).ready.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addReady As Boolean)
        If addReady Then
            script = "$(document).ready(function() {   " & script & "});"
        End If
        ScriptManager.RegisterStartupScript(page, page.GetType, Guid.NewGuid.ToString, script, True)
    End Sub

    Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function

    Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
        Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
    End Function

    ''' <summary>Appends the entry to the file that the LogFile setting names (~/ is the site's root).</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal module1 As String, ByVal module2 As String)
        Dim path As String = ConfigurationManager.AppSettings("LogFile")
        If String.IsNullOrEmpty(path) Then Exit Sub
        If path.StartsWith("~") Then path = HostingEnvironment.MapPath(path)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        File.AppendAllText(path, Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & " " & module1 & " " & module2 & vbLf & If(ex Is Nothing, "", ex.ToString & vbLf))
    End Sub
End Class
