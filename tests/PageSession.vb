Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' One administrator's browser on the page served by tools/start.sh (tools/test.sh starts it with
' RUN_DIR and PORT): it opens the page and posts it back as the browser does, with the hidden
' fields and the form's current values.
Public Class PageSession

    Public Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "18080")
    Public Shared ReadOnly PageUrl As String = Site & "/admin/passwordresetportal/users/importad.aspx"

    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer})
    Public Html As String
    Public Location As String

    Public Sub New()
        Receive(Client.GetAsync(PageUrl).Result)
    End Sub

    ' Posts the form back. Fields are name/value pairs; they replace the form's current values of
    ' the same names, and a name given twice posts two values (several list entries).
    Public Sub Post(ByVal ParamArray Fields() As String)
        Dim Form As New List(Of KeyValuePair(Of String, String))
        Dim Given As New List(Of String)
        For i As Integer = 0 To Fields.Length - 1 Step 2
            Form.Add(New KeyValuePair(Of String, String)(Fields(i), Fields(i + 1)))
            Given.Add(Fields(i))
        Next
        For Each Field As Match In Regex.Matches(Html, "<input[^>]*?name=""([^""]+)""[^>]*?value=""([^""]*)""[^>]*>")
            If Not Given.Contains(Field.Groups(1).Value) AndAlso (Not Field.Value.Contains("type=""radio""") OrElse Field.Value.Contains("checked")) AndAlso Not Field.Value.Contains("type=""submit""") Then
                Form.Add(New KeyValuePair(Of String, String)(Field.Groups(1).Value, WebUtility.HtmlDecode(Field.Groups(2).Value)))
            End If
        Next
        For Each List As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]+)""[\s\S]*?</select>")
            If Not Given.Contains(List.Groups(1).Value) Then
                For Each Entry As Match In Regex.Matches(List.Value, "<option value=""(\d+)""[^>]*selected")
                    Form.Add(New KeyValuePair(Of String, String)(List.Groups(1).Value, Entry.Groups(1).Value))
                Next
            End If
        Next
        Receive(Client.PostAsync(PageUrl, New FormUrlEncodedContent(Form)).Result)
    End Sub

    ' Types the term in the search box and clicks the search button.
    Public Sub Search(ByVal Term As String)
        Post("SearchTextBox", Term, "SearchButton.x", "5", "SearchButton.y", "5")
    End Sub

    ' Selects the entries with these texts in a list box and clicks the button.
    Public Sub SelectAndClick(ByVal ListBox As String, ByVal Button As String, ByVal ParamArray Texts() As String)
        Dim Fields As New List(Of String)
        For Each Text As String In Texts
            Fields.AddRange({ListBox, Options(ListBox).IndexOf(Text).ToString})
        Next
        Fields.AddRange({Button, Button})
        Post(Fields.ToArray)
    End Sub

    ' The texts of a list's options, in order.
    Public Function Options(ByVal Name As String) As List(Of String)
        Return Regex.Matches(SelectHtml(Name), "<option[^>]*>([^<]*)</option>").Cast(Of Match).Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToList
    End Function

    ' The texts of a list's selected options.
    Public Function Chosen(ByVal Name As String) As List(Of String)
        Return Regex.Matches(SelectHtml(Name), "<option[^>]*selected[^>]*>([^<]*)</option>").Cast(Of Match).Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToList
    End Function

    ' The titles (tool tips) of a list's options, in order.
    Public Function Titles(ByVal Name As String) As List(Of String)
        Return Regex.Matches(SelectHtml(Name), "title=""([^""]*)""").Cast(Of Match).Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToList
    End Function

    Public ReadOnly Property Status As String
        Get
            Return Regex.Match(Html, "id=""StatusLabel""[^>]*>([^<]*)<").Groups(1).Value
        End Get
    End Property

    Public Function SelectHtml(ByVal Name As String) As String
        Return Regex.Match(Html, "<select[^>]*name=""" & Name & """[\s\S]*?</select>").Value
    End Function

    Private Sub Receive(ByVal Response As HttpResponseMessage)
        Html = Response.Content.ReadAsStringAsync().Result
        Location = If(Response.Headers.Location Is Nothing, "", Uri.UnescapeDataString(Response.Headers.Location.OriginalString))
        Assert.True(Response.StatusCode = HttpStatusCode.OK OrElse Location <> "", "HTTP " & CInt(Response.StatusCode) & ": " & Html)
    End Sub

End Class

' The test copy's database (tools/test.sh's RUN_DIR), read and changed with the sqlite3 command.
Public Module Database

    Public Function Query(ByVal Sql As String) As String
        Dim Run As String = If(Environment.GetEnvironmentVariable("RUN_DIR"), IO.Path.GetFullPath("../../../../run/test"))
        Dim Info As New ProcessStartInfo("sqlite3", """" & IO.Path.Combine(Run, "site", "App_Data", "portal.db") & """ """ & Sql.Replace("""", "\""") & """")
        Info.RedirectStandardOutput = True
        Info.UseShellExecute = False
        Using Sqlite As Process = Process.Start(Info)
            Dim Output As String = Sqlite.StandardOutput.ReadToEnd()
            Sqlite.WaitForExit()
            Return Output.Trim()
        End Using
    End Function

End Module
