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

    <Theory>
    <InlineData("001_PlexityHide")>
    <InlineData("002_Sample2")>
    <InlineData("003_MainSample")>
    <InlineData("004_PlexityHide")>
    Public Sub GTPImgSendsPngFileThenDeletesIt(ByVal part As String)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        Using bmp As New Bitmap(3, 2)
            bmp.Save(file, ImageFormat.Png)
        End Using
        Using client As New WebClient
            Dim data() As Byte = client.DownloadData(Url(part & "/PlexityHide/GTP/WEB/GTPImg.aspx?filename=" & file))
            Assert.Equal("image/png", client.ResponseHeaders("Content-Type"))
            Assert.Equal(New Size(3, 2), New Bitmap(New MemoryStream(data)).Size)
        End Using
        Assert.False(IO.File.Exists(file))
    End Sub

    <Theory>
    <InlineData("001_PlexityHide")>
    <InlineData("002_Sample2")>
    <InlineData("003_MainSample")>
    <InlineData("004_PlexityHide")>
    Public Sub GTPImgAnswersEmptyForUnknownName(ByVal part As String)
        Assert.Equal("", GetPage(part & "/PlexityHide/GTP/WEB/GTPImg.aspx?filename=" & Path.Combine(Path.GetTempPath(), "missing.png")))
    End Sub
End Class
