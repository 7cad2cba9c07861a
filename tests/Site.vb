''' <summary>
''' Serves a copy of src/ with the start script on free ports, with its own database, for all tests.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Shared so that every Visitor builds its requests from it; the constructor sets it once the
    ''' ports are chosen.
    ''' </summary>
    Public Shared Url As String
    ''' <summary>
    ''' A fresh temporary folder for each fixture, deleted recursively in Dispose.
    ''' </summary>
    Private Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "site-" & Guid.NewGuid().ToString("N"))
    Private Server As Process

    ''' <summary>
    ''' Seed rows, inserted by position. Permission 47 is 32+8+4+2+1, so level 1 may view, list,
    ''' edit, delete and add; level 2 (32) may only view, and level 3 (8) may only list. Row 8 has
    ''' Show 0 and null dates.
    ''' </summary>
    Private Const Data As String =
        "INSERT INTO Users VALUES (1, 'admin', 'secret', 1), (2, 'viewer', 'pw', 2), (3, 'lister', 'pw', 3);" &
        "INSERT INTO UserLevelPermissions VALUES (1, 'CompanySocialNetwork', 47), (1, 'Users', 8), (2, 'CompanySocialNetwork', 32), (3, 'Users', 8);" &
        "INSERT INTO CompanySocialNetwork VALUES (7, 'https://example.org/travel', 1, 3, 11, '2026-01-05 10:00:00', 12, '2026-02-06 11:30:00'), (8, 'https://example.org/hidden', 0, 4, 11, NULL, NULL, NULL);"

    Public Sub New()
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binary folder to the folder holding start.sh; trimming the
        ' trailing slash makes GetDirectoryName step up one level.
        While Not IO.File.Exists(IO.Path.Combine(repo, "start.sh"))
            repo = IO.Path.GetDirectoryName(repo.TrimEnd("/"c))
        End While
        ' The site runs from the copy, so the tests never write to the repository's database.
        Run("cp", "-r " & IO.Path.Combine(repo, "src") & " " & Root)
        ' The copied database is removed so sqlite3 builds a new one from the schema followed by
        ' Data.
        IO.File.Delete(IO.Path.Combine(Root, "App_Data/travel.db"))
        Run("sqlite3", IO.Path.Combine(Root, "App_Data/travel.db"), IO.File.ReadAllText(IO.Path.Combine(Root, "App_Data/schema.sql")) & Data)

        ' UseShellExecute must be False for the EnvironmentVariables set below to reach the
        ' script.
        Dim info As New ProcessStartInfo("bash", IO.Path.Combine(repo, "start.sh")) With {.UseShellExecute = False}
        ' The web port and the FastCGI port are each picked by a separate call to FreePort.
        Dim port As Integer = FreePort()
        info.EnvironmentVariables("SITE") = Root
        info.EnvironmentVariables("PORT") = port.ToString()
        info.EnvironmentVariables("FASTCGI_PORT") = FreePort().ToString()
        ' Ends with a slash so Fetch can append a page name; the tests compare Location with paths
        ' under /Admin/.
        Url = "http://127.0.0.1:" & port & "/Admin/"
        Server = Process.Start(info)
        ' The first request waits for Mono to start the application
        Dim until As Date = Now.AddSeconds(90)
        ' Polls every 500 ms; the filter swallows WebException only until the 90 seconds pass,
        ' after which the exception escapes and the fixture fails.
        Do
            Threading.Thread.Sleep(500)
            Try
                Call New Visitor().Fetch("default.aspx")
                Exit Do
            Catch ex As WebException When Now < until
            End Try
        Loop
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 asks the system for any free port, which is read back and released.
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Private Shared Sub Run(ByVal file As String, ByVal args As String, Optional ByVal input As String = "")
        ' Standard input is always redirected and closed, so sqlite3 reads the SQL and then sees
        ' end of input, while cp and kill get none.
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(info)
            p.StandardInput.Write(input)
            p.StandardInput.Close()
            p.WaitForExit()
            ' Any nonzero exit code throws, so a failed copy, schema load or kill stops the
            ' fixture.
            If p.ExitCode <> 0 Then Throw New Exception(file & " failed")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' TERM lets the start script stop both servers
        Run("kill", "-TERM " & Server.Id)
        Server.WaitForExit()
        IO.Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' xUnit creates one Site for every test class in the site collection, disposes it after the last
''' one, and runs those classes one at a time.
''' </summary>
<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class

''' <summary>
''' A browser that keeps its session cookie and sends the auto-login cookie while it is set.
''' </summary>
Public Class Visitor
    ''' <summary>
    ''' Cookie value in the subkey form that AutoLogin reads; setting it to Nothing stops sending
    ''' it.
    ''' </summary>
    Public AutoLogin As String
    ''' <summary>
    ''' Name and value of the last Set-Cookie, sent back to keep the same session.
    ''' </summary>
    Private Session As String

    Public Sub New(Optional ByVal user As String = Nothing, Optional ByVal password As String = Nothing)
        If user IsNot Nothing Then AutoLogin = "AutoLogin=autologin&Username=" & user & "&Password=" & password
    End Sub

    ' Status, Location and body of a GET; redirects are not followed
    Public Function Fetch(ByVal path As String) As (Status As Integer, Location As String, Body As String)
        Dim req As HttpWebRequest = CType(WebRequest.Create(Site.Url & path), HttpWebRequest)
        ' Redirects are not followed, so a test sees the 302 and its Location.
        req.AllowAutoRedirect = False
        ' Only the parts that are not Nothing are joined; with neither, the header is empty.
        req.Headers("Cookie") = String.Join("; ", {Session, If(AutoLogin Is Nothing, Nothing, "Travel_System_Centralized=" & AutoLogin)}.Where(Function(c) c IsNot Nothing))
        Using resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            ' Only the first name=value pair is kept; the split drops the cookie's attributes.
            If resp.Headers("Set-Cookie") IsNot Nothing Then Session = resp.Headers("Set-Cookie").Split(";"c)(0)
            Return (CInt(resp.StatusCode), resp.Headers("Location"), New IO.StreamReader(resp.GetResponseStream()).ReadToEnd())
        End Using
    End Function
End Class
