Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' The site as start.sh serves it, and meet databases of the tests' own, made from the shipped SQL.
''' </summary>
Public Module Site
    Public ReadOnly BaseUrl As String = "http://127.0.0.1:8080/"
    Public ReadOnly AppData As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data"))
    Public ReadOnly Jpeg As Byte() = {&HFF, &HD8, &HFF, &HE0, 0, &H10, &H4A, &H46, &H49, &H46, 0, &HFF, &HD9}

    ''' <summary>Makes a new meet from src/App_Data/ydh0409.sql and returns its id.</summary>
    Public Function NewMeet() As String
        Dim id As String = "t" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Sql(id, File.ReadAllText(Path.Combine(AppData, "ydh0409.sql")))
        Return id
    End Function

    ''' <summary>Runs SQL on a meet's database with the sqlite3 shell and returns what it prints.</summary>
    Public Function Sql(meet As String, text As String) As String
        Dim psi As New ProcessStartInfo("sqlite3", Path.Combine(AppData, meet & ".db")) With {
            .RedirectStandardInput = True, .RedirectStandardOutput = True,
            .StandardInputEncoding = New UTF8Encoding(False), .StandardOutputEncoding = Encoding.UTF8}
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(text)
            p.StandardInput.Close()
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>How many files the site's server process (run/fastcgi.pid) holds open on a meet's database.</summary>
    Public Function OpenHandles(meet As String) As Integer
        Dim server As String = File.ReadAllText(Path.Combine(AppData, "../../run/fastcgi.pid")).Trim()
        Dim db As String = Path.Combine(AppData, meet & ".db")
        Return Directory.GetFiles("/proc/" & server & "/fd").Count(Function(fd) New FileInfo(fd).LinkTarget = db)
    End Function
End Module

''' <summary>Drives the site as a browser does: GET, then POST the form back with the session cookie.</summary>
Public Class Browser
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = New Uri(BaseUrl)}
    Public Html As String
    Public Url As String
    Public LastResponse As HttpResponseMessage

    Public Shared Function Login(meet As String, password As String) As Browser
        Dim b As New Browser()
        b.Open("Login.aspx")
        b.Post("Button1", New Dictionary(Of String, String) From {{"TextBox1", meet}, {"TextBox2", password}})
        Return b
    End Function

    Public Function Open(path As String) As String
        Return Send(Client.GetAsync(path).Result)
    End Function

    ''' <summary>Posts the current form with its fields as shown, changed by <paramref name="fields"/>, and the button pressed.</summary>
    Public Function Post(button As String, Optional fields As IDictionary(Of String, String) = Nothing,
                         Optional files As IDictionary(Of String, Tuple(Of String, String, Byte())) = Nothing) As String
        Dim form As Dictionary(Of String, String) = FormFields()
        If fields IsNot Nothing Then
            For Each kv In fields
                form(kv.Key) = kv.Value
            Next
        End If
        If button.StartsWith("javascript:") Then
            Dim m As Match = Regex.Match(button, "__doPostBack\('([^']*)','([^']*)'\)")
            form("__EVENTTARGET") = m.Groups(1).Value
            form("__EVENTARGUMENT") = m.Groups(2).Value
        Else
            form(button) = "x"
        End If
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value).TrimStart("."c, "/"c)
        Dim content As HttpContent
        If files Is Nothing Then
            content = New FormUrlEncodedContent(form)
        Else
            Dim multi As New MultipartFormDataContent()
            For Each kv In form
                multi.Add(New StringContent(kv.Value), kv.Key)
            Next
            For Each kv In files
                Dim part As New ByteArrayContent(kv.Value.Item3)
                part.Headers.ContentType = New Headers.MediaTypeHeaderValue(kv.Value.Item2)
                multi.Add(part, kv.Key, kv.Value.Item1)
            Next
            ' A file input left empty is sent as a browser sends it: no file name, no bytes.
            For Each m As Match In Regex.Matches(Html, "<input[^>]*type=""file""[^>]*>")
                If files.ContainsKey(Attr(m.Value, "name")) Then Continue For
                Dim empty As New ByteArrayContent({})
                empty.Headers.ContentType = New Headers.MediaTypeHeaderValue("application/octet-stream")
                empty.Headers.ContentDisposition = New Headers.ContentDispositionHeaderValue("form-data") With {.Name = """" & Attr(m.Value, "name") & """", .FileName = """"""}
                multi.Add(empty)
            Next
            content = multi
        End If
        Return Send(Client.PostAsync(action, content).Result)
    End Function

    Private Function Send(response As HttpResponseMessage) As String
        LastResponse = response
        Url = response.RequestMessage.RequestUri.AbsolutePath
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    Private Function FormFields() As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim name As String = Attr(m.Value, "name")
            Dim type As String = Attr(m.Value, "type")
            If name IsNot Nothing AndAlso type <> "submit" AndAlso type <> "file" Then form(name) = If(Attr(m.Value, "value"), "")
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim opt As Match = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not opt.Success Then opt = Regex.Match(m.Groups(2).Value, "<option value=""([^""]*)""")
            form(WebUtility.HtmlDecode(m.Groups(1).Value)) = WebUtility.HtmlDecode(opt.Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea[^>]*name=""([^""]*)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            form(WebUtility.HtmlDecode(m.Groups(1).Value)) = WebUtility.HtmlDecode(m.Groups(2).Value).TrimStart(ControlChars.Cr, ControlChars.Lf)
        Next
        Return form
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        Dim m As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The texts of the page's alert() scripts.</summary>
    Public Function Alerts() As String
        Return String.Join("|", Regex.Matches(Html, "alert\('([^']*)'\)").Select(Function(m) m.Groups(1).Value))
    End Function

    ''' <summary>The text of the element with this id (a label, a link, a text box's value).</summary>
    Public Function Text(id As String) As String
        Dim fields As Dictionary(Of String, String) = FormFields()
        If fields.ContainsKey(id) Then Return fields(id)
        Return WebUtility.HtmlDecode(Regex.Match(Html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    ''' <summary>The selected text of each list whose name ends with <paramref name="suffix"/>, in page order.</summary>
    Public Function Selected(suffix As String) As List(Of String)
        Dim fields As Dictionary(Of String, String) = FormFields()
        Return fields.Keys.Where(Function(k) k.EndsWith(suffix)).Select(Function(k) fields(k)).ToList()
    End Function
End Class
