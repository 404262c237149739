''' <summary>Serves a copy of src/ through start.sh on its own port and database, with a few trips.</summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' Shared by the site's PORT, Browser's base address and the temp folder name.
    ''' </summary>
    Public Const Port As Integer = 8190
    Private ReadOnly server As Process

    Public Sub New()
        ' Four levels up from the test output folder is the root holding src and start.sh.
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
        Dim site As String = Path.Combine(Path.GetTempPath(), "BraveVexTest" & Port)
        If Directory.Exists(site) Then Directory.Delete(site, True)
        FileIO.FileSystem.CopyDirectory(Path.Combine(root, "src/bin"), Path.Combine(site, "bin"))
        For Each f As String In {"Web.config", "FrmSearchTrlData.aspx"}
            File.Copy(Path.Combine(root, "src", f), Path.Combine(site, f))
        Next
        ' UseShellExecute must be False for the environment variables below to reach start.sh.
        Dim start As New ProcessStartInfo("bash", Path.Combine(root, "start.sh")) With {.UseShellExecute = False}
        start.EnvironmentVariables("PORT") = Port
        start.EnvironmentVariables("SITE") = site
        server = Process.Start(start)
        ' Polls the sign-in handler once a second; the When filter lets the 120th failure escape,
        ' so a site that never answers fails the fixture.
        For i As Integer = 1 To 120
            Try
                Call New Browser().Open("SignIn.axd?user=&year=2026&month=1&mod=1")
                Exit For
            Catch ex As Exception When i < 120
                Threading.Thread.Sleep(1000)
            End Try
        Next
        ' Seeds after the site answers and waits so no test starts early; rows hold key, code,
        ' name, yyyyMMdd start and end, and settlement flag.
        Process.Start("sqlite3", Path.Combine(site, "App_Data/BraveVex.db") & " ""INSERT INTO BRAVEVEX VALUES " &
            "(1,'E01','王小明','20260125','20260203','0'), (2,'E01','王小明','20260227','20260302','0'), " &
            "(3,'E01','王小明','20260310','20260312','0'), (4,'E02','李大華','20260210','20260211','0'), " &
            "(5,'E01','王小明','20260215','20260216','1')""").WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", server.Id.ToString()).WaitForExit()
        server.WaitForExit()
    End Sub
End Class

''' <summary>Keeps cookies and posts the page's form back as a browser does.</summary>
Public Class Browser
    ''' <summary>
    ''' Each Browser has its own client and cookie jar, which keeps each test's session apart.
    ''' </summary>
    Private ReadOnly client As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:" & SiteFixture.Port & "/")}
    Private url As String
    Public Html As String

    Public Sub Open(ByVal pageUrl As String)
        url = pageUrl
        Dim response As HttpResponseMessage = client.GetAsync(url).Result
        ' A non-success status throws here, while Post reads the body whatever the status.
        Html = response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>Posts every enabled field as shown, with the given name/value pairs changed or added.</summary>
    Public Sub Post(ParamArray changes() As String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            ' Like a browser, leaves out buttons, which are passed in changes instead, and
            ' disabled fields such as the mode 1 name.
            If Attr(input.Value, "type") <> "submit" AndAlso Attr(input.Value, "disabled") Is Nothing Then
                fields(Attr(input.Value, "name")) = If(Attr(input.Value, "value"), "")
            End If
        Next
        ' The dropdown is no input, so its first selected option is taken, or "" if none.
        fields("ctl_ActPayFlag") = Regex.Match(Html, "<option selected=""selected"" value=""([^""]*)""").Groups(1).Value
        ' changes holds name, value pairs; a name already present is overwritten.
        For i As Integer = 0 To changes.Length - 1 Step 2
            fields(changes(i)) = changes(i + 1)
        Next
        Html = client.PostAsync(url, New FormUrlEncodedContent(fields)).Result.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>The grid's rows: trip key to the postback target of its 選取 link.</summary>
    Public Function Rows() As Dictionary(Of String, String)
        ' A repeated key makes ToDictionary throw.
        Return Regex.Matches(Html, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)"">選取</a>\s*</td><td>(\d+)<").Cast(Of Match)().
            ToDictionary(Function(m) m.Groups(2).Value, Function(m) m.Groups(1).Value)
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' The leading space stops a match inside a longer attribute name; Nothing marks an absent
        ' attribute, unlike an empty one.
        Dim m As Match = Regex.Match(tag, " " & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
