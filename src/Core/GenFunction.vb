Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Shared helpers of the nurse station pages.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Stand-in: the sign-in and session of the hospital system that this screen belongs to are
        ''' not part of this project, so every request is let through.
        ''' </summary>
        Public Sub CheckSession()
        End Sub

        Public Sub RunScript(ByVal page As Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
            If addScriptTag = True Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ' Each call gets a key of its own, so a second script of the same request is registered too.
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        Public Sub ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String)
            result = Date.ParseExact(text, format, CultureInfo.InvariantCulture)
        End Sub

        ''' <summary>
        ''' Appends the time, the message and whichever of the other arguments are given to the log
        ''' file that the LogFile setting names.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal userName As String)
            Dim logPath As String = Web.Hosting.HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Dim parts() As String = {Now.ToString("yyyy-MM-dd HH:mm:ss"), message, If(ex Is Nothing, "", ex.ToString()), source, userName}
            Directory.CreateDirectory(Path.GetDirectoryName(logPath))
            File.AppendAllText(logPath, String.Join(" ", parts.Where(Function(part) part <> "")) & Environment.NewLine)
        End Sub

    End Class

End Namespace
