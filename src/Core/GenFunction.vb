Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Helpers the pages share: dates as text, client script, the error log.</summary>
    Public Class GenFunction

        Public Function GetDateString(value As Date, format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Reads text in exactly the given format; False when it does not fit.</summary>
        Public Function ConvertToDate(text As String, ByRef value As Date, format As String) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

        ''' <summary>Registers script to run in the browser after this request, on a full or a partial postback.</summary>
        Public Sub RunScript(page As Page, script As String, addScriptTag As Boolean)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
        End Sub

        ''' <summary>Appends an entry to the error log: App_Data/ErrorLog.txt of the site, or ErrorLog.txt beside the program.</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, userCode As String, pageName As String)
            Dim folder As String = If(HttpRuntime.AppDomainAppPath Is Nothing, AppDomain.CurrentDomain.BaseDirectory, Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data"))
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & userCode & " " & pageName & " " & message & Environment.NewLine &
                If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        End Sub

    End Class

End Namespace
