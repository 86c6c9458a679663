Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization

''' <summary>A browser's visit to the running site: signs in, opens the worklist and posts it back as the page's script does.</summary>
Public Class Site
    Public Shared ReadOnly Root As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/"
    Public Const PagePath As String = "Radiology/RadiologyResultStudyStatus.aspx"
    Private ReadOnly cookies As New CookieContainer
    Public Html As String
    Private page As String

    Public Function Send(path As String, Optional body As String = Nothing, Optional contentType As String = "application/x-www-form-urlencoded", Optional async As Boolean = False) As String
        Dim request = CType(WebRequest.Create(Root & path), HttpWebRequest)
        request.CookieContainer = cookies
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = contentType
            If async Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
            Dim bytes = Encoding.UTF8.GetBytes(body)
            Using stream = request.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            Html = reader.ReadToEnd()
        End Using
        If Not async AndAlso Not contentType.Contains("json") Then page = Html
        Return Html
    End Function

    ''' <summary>Opens the worklist, signs in as the user on the sign-in page it sends to, and comes back to it.</summary>
    Public Shared Function Open(user As String) As Site
        Dim site As New Site
        site.Send(PagePath & "?Module=RAD")
        Dim fields = site.Fields()
        fields("txtUser") = user
        fields("btnSignIn") = "Sign in"
        site.Send("Login.aspx?ReturnUrl=" & Uri.EscapeDataString("/" & PagePath & "?Module=RAD"), Encode(fields))
        Return site
    End Function

    ''' <summary>The fields of the last whole page's form as the browser would post them.</summary>
    Public Function Fields() As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(page, "<input\b[^>]*>")
            Dim name = Attribute(input.Value, "name"), kind = Attribute(input.Value, "type")
            If name = "" OrElse {"button", "submit"}.Contains(kind) OrElse ({"checkbox", "radio"}.Contains(kind) AndAlso Not input.Value.Contains("checked")) Then Continue For
            result(name) = WebUtility.HtmlDecode(Attribute(input.Value, "value"))
        Next
        For Each sel As Match In Regex.Matches(page, "<select\b[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(sel.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            result(sel.Groups(1).Value) = If(selected.Success, selected, Regex.Match(sel.Groups(2).Value, "value=""([^""]*)""")).Groups(1).Value
        Next
        Return result
    End Function

    ''' <summary>Posts the UpdatePanel back as a partial postback of the control named target, from the last whole page, with fields changed by the pairs of
    ''' a name's end (as txtFdate or RptResultEntryDetails$ctl01$chkSelect) and a value. Html is then the answer.</summary>
    Public Function PostBack(target As String, ParamArray changes() As String) As String
        Dim form = Fields()
        For i = 0 To changes.Length - 1 Step 2
            Dim ending = "$" & changes(i)
            Dim name = form.Keys.FirstOrDefault(Function(k) k.EndsWith(ending))
            If name Is Nothing Then name = "ctl00$ContentPlaceHolder1$" & changes(i)
            form(name) = changes(i + 1)
        Next
        target = "ctl00$ContentPlaceHolder1$" & target
        form("__EVENTTARGET") = target
        form("__ASYNCPOST") = "true"
        form("ctl00$ScriptManager1") = "ctl00$ContentPlaceHolder1$UpdHome|" & target
        Return Send(PagePath & "?Module=RAD", Encode(form), async:=True)
    End Function

    ''' <summary>Calls a page method with a JSON body as the page's script does; its answer.</summary>
    Public Function PageMethod(name As String, parameters As Object) As String
        Dim json As New JavaScriptSerializer
        Return json.Deserialize(Of Dictionary(Of String, String))(Send(PagePath & "/" & name, json.Serialize(parameters), "application/json; charset=utf-8"))("d")
    End Function

    ''' <summary>The worklist's rows: the repeater item (as RptResultEntryDetails$ctl02), the procedure and the bill.</summary>
    Private Function RowMatches() As IEnumerable(Of Match)
        Return Regex.Matches(Html, "\$(RptResultEntryDetails\$ctl\d+)\$hidPdcode""[^>]*value=""([^""]*)""[^>]*>\s*<input[^>]*\$hidBMNO""[^>]*value=""([^""]*)""").Cast(Of Match)()
    End Function

    ''' <summary>The worklist's rows as bill/procedure.</summary>
    Public Function Rows() As String()
        Return RowMatches().Select(Function(m) m.Groups(3).Value & "/" & m.Groups(2).Value).ToArray()
    End Function

    ''' <summary>The repeater item name of the row given as bill/procedure, to tick its Select box.</summary>
    Public Function RowItem(row As String) As String
        Return RowMatches().First(Function(m) m.Groups(3).Value & "/" & m.Groups(2).Value = row).Groups(1).Value
    End Function

    ''' <summary>The text of the element whose id ends in the name.</summary>
    Public Function Text(id As String) As String
        Return Regex.Match(Html, "id=""[^""]*_" & id & """[^>]*>([^<]*)<").Groups(1).Value.Trim()
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        Return Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value
    End Function

    Private Shared Function Encode(form As Dictionary(Of String, String)) As String
        Return String.Join("&", form.Select(Function(f) Uri.EscapeDataString(f.Key) & "=" & Uri.EscapeDataString(f.Value)))
    End Function

End Class

''' <summary>Loads the schema and the sample rows anew before each test of a class that inherits it.</summary>
Public MustInherit Class SampleData
    Public Shared ReadOnly Folder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."))

    Protected Sub New()
        Using con = Db.Open(), cmd = Db.Command(con, File.ReadAllText(Path.Combine(Folder, "src/App_Data/schema.sql")) & File.ReadAllText(Path.Combine(Folder, "stubs/sample.sql")))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Shared ReadOnly Day As Func(Of Integer, String) = Function(days) Today.AddDays(days).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
End Class
