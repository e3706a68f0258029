Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>A browser's session with the started site (SITE_URL, default http://127.0.0.1:8080): it opens the page, keeps the
''' form's fields as the last response rendered them, and posts them back as the browser does.</summary>
Public Class PageClient
    Public Shared ReadOnly Property Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Private ReadOnly http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private url As String
    Public Property Html As String
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Sub Open(query As String)
        url = Site & "/NS/DailyVisitEntry.aspx?" & query
        Read(http.GetAsync(url).Result)
    End Sub

    ''' <summary>Posts the form with eventTarget as __EVENTTARGET (or, for an image button, its click position).</summary>
    Public Sub Post(eventTarget As String, Optional imageButton As Boolean = False)
        Dim form As New Dictionary(Of String, String)(Fields)
        If imageButton Then
            form(eventTarget & ".x") = "5" : form(eventTarget & ".y") = "5"
        Else
            form("__EVENTTARGET") = eventTarget
        End If
        Read(http.PostAsync(url, New FormUrlEncodedContent(form)).Result)
    End Sub

    ''' <summary>Calls a page method as the view's script does and returns the "d" of its answer.</summary>
    Public Function CallMethod(name As String, json As String) As String
        Dim answer = http.PostAsync(Site & "/NS/DailyVisitEntry.aspx/" & name, New StringContent(json, Encoding.UTF8, "application/json")).Result
        Return answer.Content.ReadAsStringAsync().Result
    End Function

    Private Sub Read(answer As HttpResponseMessage)
        Html = answer.Content.ReadAsStringAsync().Result
        Assert.True(answer.IsSuccessStatusCode, Html)
        Fields.Clear()
        Dim form As String = Html.Substring(Html.IndexOf("<form"))
        For Each m As Match In Regex.Matches(form, "<input [^>]*>")
            Dim name = Attr(m.Value, "name"), type = Attr(m.Value, "type")
            If name Is Nothing OrElse type = "image" OrElse type = "submit" OrElse type = "button" Then Continue For
            If type = "checkbox" AndAlso Not m.Value.Contains("checked") Then Continue For
            Fields(name) = If(Attr(m.Value, "value"), "")
        Next
        For Each m As Match In Regex.Matches(form, "<textarea [^>]*name=""([^""]+)""[^>]*>([^<]*)</textarea>")
            Fields(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
    End Sub

    Private Shared Function Attr(tag As String, name As String) As String
        Dim m = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The text of the element with that id, tags left out.</summary>
    Public Function Text(id As String) As String
        Dim m = Regex.Match(Html, "id=""" & id & """[^>]*>(.*?)</", RegexOptions.Singleline)
        Return If(m.Success, m.Groups(1).Value.Trim(), Nothing)
    End Function
End Class
