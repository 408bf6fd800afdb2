Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' The four sites start, and each part's GTPImg page sends images.
<Collection("Sites")>
Public Class PageTests

    <Theory>
    <InlineData("001_PlexityHide/SampleWithTwoGantts/WebForm1.aspx", 2)>
    <InlineData("002_Sample2/Sample2/WebForm1.aspx", 1)>
    <InlineData("003_MainSample/MainSample/Form1.aspx", 1)>
    <InlineData("004_PlexityHide/Sample1/WebForm1.aspx", 1)>
    Public Sub PageAnswersWithFormAndGantts(ByVal page As String, ByVal gantts As Integer)
        Dim html As String = GetPage(page)
        Assert.Contains("<form method=""post""", html)
        Assert.Equal(gantts, Regex.Matches(html, "<div id=""Gantt_ASP\d""").Count)
    End Sub

    ' A PNG file in the sites' temp folder named by filename is sent and deleted; asked for again,
    ' its name is unknown. One outside that folder is neither sent nor deleted.
    <Theory>
    <InlineData("001_PlexityHide")>
    <InlineData("002_Sample2")>
    <InlineData("003_MainSample")>
    <InlineData("004_PlexityHide")>
    Public Sub GTPImgSendsPngFileOnceThenNothing(ByVal part As String)
        Dim file As String = Path.Combine(TempDir, Guid.NewGuid().ToString("N") & ".png")
        Dim outside As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        Using bmp As New Bitmap(3, 2)
            bmp.Save(file, ImageFormat.Png)
            bmp.Save(outside, ImageFormat.Png)
        End Using
        Dim imagePage As String = Url(part & "/PlexityHide/GTP/WEB/GTPImg.aspx?filename=")
        Dim page As String = imagePage & file
        Using client As New WebClient
            Dim data() As Byte = client.DownloadData(page)
            Assert.Equal("image/png", client.ResponseHeaders("Content-Type"))
            Assert.Equal(New Size(3, 2), New Bitmap(New MemoryStream(data)).Size)
            Assert.False(IO.File.Exists(file))
            Assert.Empty(client.DownloadData(page))
            Assert.Empty(client.DownloadData(imagePage & outside))
            Assert.True(IO.File.Exists(outside))
            IO.File.Delete(outside)
        End Using
    End Sub
End Class
