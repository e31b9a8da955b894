Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' Talks to the running site as a browser does: one session cookie, and postbacks that send the form's fields back.
Public Class Browser
    Private ReadOnly Client As HttpClient
    Public Html As String
    Public Url As String

    Public Sub New()
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
        Client.BaseAddress = New Uri(ConfigurationManager.AppSettings("SiteUrl"))
    End Sub

    Private Function Keep(ByVal Response As HttpResponseMessage) As String
        Url = Response.RequestMessage.RequestUri.ToString
        Html = Response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    Public Function Open(ByVal Address As String) As String
        Return Keep(Client.GetAsync(Address).Result)
    End Function

    ' Signs in on the sign-in page the browser is on, which sends it back.
    Public Function SignIn(ByVal UserCode As String) As String
        Return Keep(Client.PostAsync(Url, New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserCode", UserCode}})).Result)
    End Function

    ' The values the form would post: inputs, checked boxes, textareas and selected options.
    Public Function Fields() As Dictionary(Of String, String)
        Dim Values As New Dictionary(Of String, String)
        For Each Attributes As Dictionary(Of String, String) In Inputs()
            If Not Attributes.ContainsKey("name") OrElse Attributes("type") = "button" Then Continue For
            If (Attributes("type") = "checkbox" OrElse Attributes("type") = "radio") AndAlso Not Attributes.ContainsKey("checked") Then Continue For
            Values(Attributes("name")) = PostedValue(Attributes)
        Next
        For Each Area As Match In Regex.Matches(Html, "<textarea name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            Values(Area.Groups(1).Value) = WebUtility.HtmlDecode(Area.Groups(2).Value.TrimStart(vbCr, vbLf))
        Next
        For Each List As Match In Regex.Matches(Html, "<select name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Values(List.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(List.Groups(2).Value, "selected=""selected"" value=""([^""]*)""").Groups(1).Value)
        Next
        Return Values
    End Function

    ' What the browser posts for the box Name once it is ticked.
    Public Function Ticked(ByVal Name As String) As String
        Return PostedValue(Inputs().First(Function(Attributes) Attributes.ContainsKey("name") AndAlso Attributes("name") = Name))
    End Function

    ' The attributes of each input on the page.
    Private Function Inputs() As IEnumerable(Of Dictionary(Of String, String))
        Return Regex.Matches(Html, "<input\s[^>]*>").Cast(Of Match).Select(Function(Input) Regex.Matches(Input.Value, "([\w-]+)=""([^""]*)""").Cast(Of Match).ToDictionary(Function(M) M.Groups(1).Value, Function(M) WebUtility.HtmlDecode(M.Groups(2).Value)))
    End Function

    ' An input's posted value: its value attribute, or "on" for a box without one.
    Private Shared Function PostedValue(ByVal Attributes As Dictionary(Of String, String)) As String
        Return If(Attributes.ContainsKey("value"), Attributes("value"), If(Attributes("type") = "checkbox", "on", ""))
    End Function

    ' Posts the form back as __doPostBack(Target) does; a change to Nothing leaves the field out, as an unchecked box.
    Public Function PostBack(ByVal Target As String, ByVal Changes As Dictionary(Of String, String)) As String
        Dim Values As Dictionary(Of String, String) = Fields()
        Values("__EVENTTARGET") = Target
        Values("__EVENTARGUMENT") = ""
        For Each Change As KeyValuePair(Of String, String) In Changes
            If Change.Value Is Nothing Then
                Values.Remove(Change.Key)
            Else
                Values(Change.Key) = Change.Value
            End If
        Next
        Return Keep(Client.PostAsync(Url, New FormUrlEncodedContent(Values)).Result)
    End Function
End Class
