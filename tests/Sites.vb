Imports System.Collections.Specialized
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports Xunit

' Starts the four sites with serve.sh on a free loopback port, with a temp folder of their own, and ends them afterwards.
Public Class SitesFixture
    Implements IDisposable
    ''' <summary>
    ''' This is the bash process running serve.sh; Dispose signals it by this id.
    ''' </summary>
    Private ReadOnly mServer As Process

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Port 0 makes the OS pick a free loopback port. The listener is stopped straight away so
        ' serve.sh can bind that number.
        Site.Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        ' The loop walks up from the test binaries until it reaches the folder holding serve.sh,
        ' which becomes the working directory.
        While Not File.Exists(Path.Combine(root, "serve.sh"))
            ' BaseDirectory ends with a separator, and GetDirectoryName of "a/b/" returns "a/b".
            ' Trimming first makes each step go up one level.
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        End While
        Site.TempDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim start As New ProcessStartInfo("bash", "serve.sh " & Site.Port) With {.WorkingDirectory = root, .UseShellExecute = False}
        ' Setting TMPDIR points the sites' temp files at this folder. PageTests writes PNGs here
        ' and expects GTPImg to serve them.
        start.EnvironmentVariables("TMPDIR") = Site.TempDir
        mServer = Process.Start(start)
        Dim deadline As Date = Date.Now.AddMinutes(3)
        Do
            Try
                ' The Sample1 page serves as the readiness probe. It is polled every 500 ms until
                ' it answers.
                Site.GetPage("004_PlexityHide/Sample1/WebForm1.aspx")
                Exit Do
            Catch ex As WebException When Date.Now < deadline
                Threading.Thread.Sleep(500)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' kill sends SIGTERM to the bash process. The code waits for kill itself to finish, then
        ' up to 20 seconds for the server before removing the temp folder.
        Process.Start("kill", "-TERM " & mServer.Id).WaitForExit()
        mServer.WaitForExit(20000)
        Directory.Delete(Site.TempDir, True)
    End Sub
End Class

''' <summary>
''' Every class marked Collection("Sites") shares one SitesFixture, built once before its first
''' test. xUnit does not run tests of the same collection in parallel.
''' </summary>
<CollectionDefinition("Sites")>
Public Class SitesCollection
    Implements ICollectionFixture(Of SitesFixture)
End Class

' Requests to the served sites, as a browser makes them.
Public Module Site
    ''' <summary>
    ''' Port and TempDir are set by the fixture's constructor, and everything below relies on them.
    ''' </summary>
    Public Port As Integer
    Public TempDir As String

    Public Function Url(ByVal path As String) As String
        ' Trimming a leading slash lets both "x" and an img src such as "/x" map to the same
        ' address.
        Return "http://127.0.0.1:" & Port & "/" & path.TrimStart("/"c)
    End Function

    Public Function GetPage(ByVal path As String) As String
        Using client As New WebClient
            Return client.DownloadString(Url(path))
        End Using
    End Function

    ' Posts the page's form back as __doPostBack does, with its hidden and checked fields and the given one.
    Public Function PostBack(ByVal path As String, ByVal html As String, ByVal target As String, ByVal argument As String, Optional ByVal field As String = Nothing, Optional ByVal value As String = Nothing) As String
        ' Only hidden inputs, and inputs whose tag contains "checked" anywhere, are posted, as a
        ' browser would send them. A checked input without a value is sent as "on".
        Dim form As New NameValueCollection
        For Each input As Match In Regex.Matches(html, "<input[^>]*>")
            Dim name As Match = Regex.Match(input.Value, "name=""([^""]*)""")
            Dim given As Match = Regex.Match(input.Value, "value=""([^""]*)""")
            If input.Value.Contains("type=""hidden""") OrElse input.Value.Contains("checked") Then
                form(name.Groups(1).Value) = If(given.Success, WebUtility.HtmlDecode(given.Groups(1).Value), "on")
            End If
        Next
        ' These fields are the ones __doPostBack fills in; they override any hidden values
        ' gathered above.
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        If field IsNot Nothing Then form(field) = value
        Using client As New WebClient
            ' UploadValues posts the fields form-encoded, and the reply is decoded as UTF-8.
            Return System.Text.Encoding.UTF8.GetString(client.UploadValues(Url(path), form))
        End Using
    End Function

    Public Function Areas(ByVal html As String) As List(Of String)
        ' Each area tag is returned whole, in document order.
        Return (From m As Match In Regex.Matches(html, "<area [^>]*>") Select m.Value).ToList()
    End Function

    Public Function TimeItemAreas(ByVal html As String) As List(Of String)
        ' Time items are recognised by "TimeItem" anywhere in the tag, such as an akTimeItem
        ' postback argument.
        Return Areas(html).Where(Function(a) a.Contains("TimeItem")).ToList()
    End Function

    ' An area's rectangle: left, top, right, bottom.
    Public Function Coords(ByVal area As String) As Integer()
        Return Regex.Match(area, "coords=""([^""]*)""").Groups(1).Value.Split(","c).Select(Function(s) CInt(s)).ToArray()
    End Function

    Public Function Center(ByVal area As String) As Point
        Dim c() As Integer = Coords(area)
        ' Integer division rounds down. Coords 144,56,288,65 give the point (216, 60).
        Return New Point((c(0) + c(2)) \ 2, (c(1) + c(3)) \ 2)
    End Function

    ' The chart image of the page's n-th Gantt control, as its GTPImg page sends it.
    Public Function Chart(ByVal html As String, Optional ByVal n As Integer = 0) As Bitmap
        ' The n-th img tag in the page is taken to be the n-th Gantt's chart.
        Dim src As String = Regex.Matches(html, "<img src=""([^""]*)""")(n).Groups(1).Value
        Using client As New WebClient
            Dim data() As Byte = client.DownloadData(Url(src))
            Assert.Equal("image/png", client.ResponseHeaders("Content-Type"))
            Return New Bitmap(New MemoryStream(data))
        End Using
    End Function

    Public Function ArgbAt(ByVal bmp As Bitmap, ByVal p As Point) As Integer
        Return bmp.GetPixel(p.X, p.Y).ToArgb()
    End Function

    ' Whether a pixel in the rectangle is dark, as lines and text are drawn.
    Public Function HasDark(ByVal bmp As Bitmap, ByVal rect As Rectangle) As Boolean
        ' The rectangle is clipped to the bitmap, and Right and Bottom are exclusive, so a
        ' rectangle partly off the image is scanned only where it overlaps.
        For x As Integer = Math.Max(0, rect.Left) To Math.Min(bmp.Width, rect.Right) - 1
            For y As Integer = Math.Max(0, rect.Top) To Math.Min(bmp.Height, rect.Bottom) - 1
                Dim c As Color = bmp.GetPixel(x, y)
                ' A pixel counts as dark when R+G+B is under 200 out of 765. Black (0) qualifies;
                ' gray (70,70,70), which sums to 210, does not.
                If CInt(c.R) + c.G + c.B < 200 Then Return True
            Next
        Next
        Return False
    End Function
End Module
