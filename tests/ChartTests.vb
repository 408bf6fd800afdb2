Imports System.Drawing
Imports System.Text.RegularExpressions
Imports Xunit

' 001: two Gantts on one page, one with a handler for its areas.
<Collection("Sites")>
Public Class SampleWithTwoGanttsTests
    Private Const Page As String = "001_PlexityHide/SampleWithTwoGantts/WebForm1.aspx"
    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so every test fetches the page
    ''' afresh. Field initialisers run in order, which lets mFirst and mSecond use mHtml.
    ''' </summary>
    Private ReadOnly mHtml As String = GetPage(Page)
    ''' <summary>
    ''' The first Gantt's part is everything before the second control's id attribute. If that id is
    ''' absent, IndexOf gives -1, Substring throws, and every fact in the class fails.
    ''' </summary>
    Private ReadOnly mFirst As String = mHtml.Substring(0, mHtml.IndexOf("id=""Gantt_ASP2"""))
    ''' <summary>
    ''' The second part starts at id="Gantt_ASP2" and runs to the end, so the two parts cover the
    ''' whole page without overlap.
    ''' </summary>
    Private ReadOnly mSecond As String = mHtml.Substring(mFirst.Length)

    <Fact>
    Public Sub BothChartsArriveAsPngs()
        ' Chart also asserts the image/png content type, so this checks the format as well as the
        ' 400-pixel width of each image.
        Assert.Equal(400, Chart(mHtml, 0).Width)
        Assert.Equal(400, Chart(mHtml, 1).Width)
    End Sub

    <Fact>
    Public Sub EachGridShowsItsEightRows()
        ' Header rows open with <th>, so only data rows that start with a cell are counted.
        Assert.Equal(8, Regex.Matches(mFirst, "<tr><td>").Count)
        Assert.Equal(8, Regex.Matches(mSecond, "<tr><td>").Count)
    End Sub

    <Fact>
    Public Sub OnlySecondGanttUsesColumnWidths()
        ' The second part includes the page's tail, so only the first Gantt's markup is tested for
        ' having no width style at all.
        Assert.DoesNotContain("width:", mFirst)
        Assert.Contains("width:100px;", mSecond)
    End Sub

    <Fact>
    Public Sub FirstGanttsAreasCarryItsHandlersAttributes()
        Dim first As List(Of String) = Areas(mFirst)
        Assert.Equal(4, first.Where(Function(a) a.Contains("Title=""You are now over a time item""")).Count)
        Assert.Equal(8, first.Where(Function(a) a.Contains("Title=""Click this one if you are happy""")).Count)
        Assert.Equal(4, first.Where(Function(a) a.Contains("self.status='---'") AndAlso a.Contains("__doPostBack")).Count)
        Assert.Equal(16, first.Count)
        ' The pattern is anchored to the end of the tag, so the second Gantt's areas may carry
        ' nothing after the postback href, such as a Title or status script. The argument is a
        ' word followed by optional colon and digit groups, as in akTimeItem:0:0:0.
        Assert.All(Areas(mSecond), Sub(a) Assert.Matches("coords=""[-\d,]+"" href=""javascript:__doPostBack\('Gantt_ASP2','\w+[:\d]*'\)"" >$", a))
    End Sub
End Class

' 002: a designer-made grid with a tree column and items in their own layouts.
<Collection("Sites")>
Public Class Sample2Tests
    Private ReadOnly mHtml As String = GetPage("002_Sample2/Sample2/WebForm1.aspx")

    <Fact>
    Public Sub GridShowsHeadersThenTreeRows()
        ' The captured group is the header text inside each header's div.
        Dim heads = From m As Match In Regex.Matches(mHtml, "<th><div [^>]*>([^<]*)<") Select m.Groups(1).Value
        Assert.Equal({"Col1", "Tree", "Col3"}, heads)
        ' Group 1 is the cell's inline style and group 2 its text; both are kept for the indent
        ' checks below.
        Dim cells = (From m As Match In Regex.Matches(mHtml, "<td><div style=""([^""]*)"">([^<]*)<") Select m).ToList()
        ' This assumes three cells per row, with the tree column in the middle. Row i's tree cell
        ' is therefore cells(i * 3 + 1): row 0 gives cells(1), row 1 gives cells(4).
        Dim tree = (From i In Enumerable.Range(0, cells.Count \ 3) Select cells(i * 3 + 1).Groups(2).Value).Take(9)
        Assert.Equal({"x1", "x11", "x12", "x13", "x14", "x15", "x2", "x3", "x4"}, tree)
        Assert.Contains("padding-left:3px;", cells(1).Groups(1).Value)
        ' Row x11 is a child of x1 and sits 12 pixels further in (15 against 3).
        Assert.Contains("padding-left:15px;", cells(4).Groups(1).Value)
    End Sub

    <Fact>
    Public Sub TimeItemsAreDrawnInTheirLayoutsColours()
        Dim items As List(Of String) = TimeItemAreas(mHtml)
        Dim bmp As Bitmap = Chart(mHtml)
        ' Areas come in document order, so items(0) and items(1) are the first two time items.
        ' Their centre pixels show each layout's fill colour.
        Assert.Equal(Color.Azure.ToArgb(), ArgbAt(bmp, Center(items(0))))
        Assert.Equal(Color.Brown.ToArgb(), ArgbAt(bmp, Center(items(1))))
    End Sub
End Class

' 003: the chosen colour schemes, links, texts, selection and time navigation.
<Collection("Sites")>
Public Class MainSampleTests
    Private Const Page As String = "003_MainSample/MainSample/Form1.aspx"
    Private ReadOnly mHtml As String = GetPage(Page)

    ''' <summary>
    ''' The list is both the event target and the posted field. Its chosen value overrides whatever
    ''' checked value PostBack gathered from the page, and the event argument is empty.
    ''' </summary>
    Private Function Choose(ByVal list As String, ByVal value As String) As String
        Return PostBack(Page, mHtml, list, "", list, value)
    End Function

    <Fact>
    Public Sub GridColorsChangeTheHeader()
        Assert.Contains("<th><div style=""height:48px;overflow:hidden;white-space:nowrap;padding:0 3px;background-color:#F5DEB3;", mHtml)
        ' Option 2 turns the header background from #F5DEB3 to white.
        Assert.Contains("background-color:#FFFFFF;"">First<", Choose("RBLGridColors", "2"))
    End Sub

    <Fact>
    Public Sub TimeItemAreaChangesTheBands()
        ' The points assume a 48-pixel header and 19-pixel rows, sampling 9 pixels into rows 0 and
        ' 1 at x 390.
        Dim row0 As New Point(390, 48 + 9)
        Dim row1 As New Point(390, 48 + 19 + 9)
        Assert.Equal(Color.White.ToArgb(), ArgbAt(Chart(mHtml), row0))
        Dim bmp As Bitmap = Chart(Choose("RBLTimeItemArea", "2"))
        ' Option 2 replaces the plain white background with alternating row bands.
        Assert.Equal(Color.SaddleBrown.ToArgb(), ArgbAt(bmp, row0))
        Assert.Equal(Color.Thistle.ToArgb(), ArgbAt(bmp, row1))
    End Sub

    <Fact>
    Public Sub TimeItemColorChangesTheItems()
        Dim first As Point = Center(TimeItemAreas(mHtml)(0))
        Assert.Equal(Color.Tomato.ToArgb(), ArgbAt(Chart(mHtml), first))
        ' The point is taken from the default page, which assumes the item stays in place when
        ' only its colour changes.
        Assert.Equal(Color.Azure.ToArgb(), ArgbAt(Chart(Choose("RBLTimeItemColor", "2")), first))
    End Sub

    <Fact>
    Public Sub RelationsDrawTheLinks()
        ' The first link runs from the end of item 3 (row 3) to the start of item 8 (row 7).
        Dim items As List(Of String) = TimeItemAreas(mHtml)
        Dim a As Point = Center(items(3)), b As Point = Center(items(8))
        ' The probe is a 3×3 square centred between item 3's right edge and item 8's left edge, at
        ' the average of their centres' heights. If those edges were at 200 and 240, it would
        ' cover x 219 to 221.
        Dim middle As New Rectangle((Coords(items(3))(2) + Coords(items(8))(0)) \ 2 - 1, (a.Y + b.Y) \ 2 - 1, 3, 3)
        Assert.False(HasDark(Chart(mHtml), middle))
        Assert.True(HasDark(Chart(Choose("cbRelations", "on")), middle))
    End Sub

    <Fact>
    Public Sub TimeItemTextsShowTheText()
        Dim c() As Integer = Coords(TimeItemAreas(mHtml)(8))
        ' Coords gives left, top, right, bottom, so width and height are differences of those
        ' values.
        Dim rect As New Rectangle(c(0), c(1), c(2) - c(0), c(3) - c(1))
        Assert.False(HasDark(Chart(mHtml), rect))
        ' Dark pixels inside item 8's own rectangle appear only once item texts are switched on.
        Assert.True(HasDark(Chart(Choose("cbTimeItemTexts", "on")), rect))
    End Sub

    <Fact>
    Public Sub TimeItemAndNavigationAreasCarryTitles()
        Dim all As List(Of String) = Areas(mHtml)
        Assert.All(TimeItemAreas(mHtml), Sub(a) Assert.Contains("Title=""You are now over a time item""", a))
        Assert.Equal(2, all.Where(Function(a) a.Contains("Title=""Click here to move in time""")).Count)
        Assert.Equal(2, all.Where(Function(a) a.Contains("Title=""Click here to change the time resolution """)).Count)
    End Sub

    <Fact>
    Public Sub ClickingATimeItemDrawsItSelected()
        Dim c() As Integer = Coords(TimeItemAreas(mHtml)(0))
        ' The probe sits on the item's left edge at mid-height. It is Tomato when the item is
        ' unselected and black once the item is drawn selected.
        Dim handle As New Point(c(0), (c(1) + c(3)) \ 2)
        Assert.Equal(Color.Tomato.ToArgb(), ArgbAt(Chart(mHtml), handle))
        ' The argument has the same form as the time-item areas' postback hrefs.
        Assert.Equal(Color.Black.ToArgb(), ArgbAt(Chart(PostBack(Page, mHtml, "Gantt_ASP1", "akTimeItem:0:0:0")), handle))
    End Sub

    <Fact>
    Public Sub NavigationMovesTheDatesAndTheMoveHolds()
        Dim left As Integer = Coords(TimeItemAreas(mHtml)(0))(0)
        Dim moved As String = PostBack(Page, mHtml, "Gantt_ASP1", "akScaleMoveForward")
        ' Moving forward shifts the first item 199 pixels to the left.
        Assert.Equal(left - 199, Coords(TimeItemAreas(moved)(0))(0))
        ' An unrelated postback must keep the moved view, which shows the shifted position is
        ' carried between requests.
        Dim again As String = PostBack(Page, moved, "Gantt_ASP1", "ExtraRow:0")
        Assert.Equal(left - 199, Coords(TimeItemAreas(again)(0))(0))
        Dim zoomed As String = PostBack(Page, again, "Gantt_ASP1", "akScaleIn")
        ' Zooming in doubles the item's offset from x 0. If left was 250, it becomes 51 after the
        ' move and 102 after the zoom.
        Assert.Equal(2 * (left - 199), Coords(TimeItemAreas(zoomed)(0))(0))
    End Sub
End Class

' 004: a span from today that its Load sets and reads back, a click that colours an item, a link.
<Collection("Sites")>
Public Class Sample1Tests
    Private Const Page As String = "004_PlexityHide/Sample1/WebForm1.aspx"
    Private ReadOnly mHtml As String = GetPage(Page)

    <Fact>
    Public Sub SpanRunsFromTodayForFifteenDaysAndHolds()
        ' The first item runs from day 5 to day 10 of 15 on a chart 432 pixels wide.
        Assert.Equal({144, 56, 288, 65}, Coords(TimeItemAreas(mHtml)(0)))
        ' A later postback must give the same rectangle, so the span is not moved again on later
        ' loads.
        Dim again As String = PostBack(Page, mHtml, "Gantt_ASP1", "ExtraRow:1")
        Assert.Equal({144, 56, 288, 65}, Coords(TimeItemAreas(again)(0)))
    End Sub

    <Fact>
    Public Sub ClickingATimeItemTurnsItBlue()
        Dim items As List(Of String) = TimeItemAreas(mHtml)
        ' Item positions come from the unclicked page, on the assumption that a click changes
        ' colours but not layout.
        Dim bmp As Bitmap = Chart(PostBack(Page, mHtml, "Gantt_ASP1", "akTimeItem:0:0:0"))
        Assert.Equal(Color.Blue.ToArgb(), ArgbAt(bmp, Center(items(0))))
        ' Items 3 and 2 keep their own colours, showing that the click recolours only item 0.
        Assert.Equal(Color.Red.ToArgb(), ArgbAt(bmp, Center(items(3))))
        Assert.Equal(Color.CadetBlue.ToArgb(), ArgbAt(bmp, Center(items(2))))
    End Sub

    <Fact>
    Public Sub LinkIsDrawnDownFromTheFirstItem()
        ' The strip is 3 pixels wide around x 288, the right edge of item 0, and runs from y 98
        ' down 150 pixels (six 25-pixel rows).
        Assert.True(HasDark(Chart(mHtml), New Rectangle(287, 48 + 25 * 2, 3, 25 * 6)))
    End Sub

    <Fact>
    Public Sub HeightShowsFiveRows()
        ' 178 pixels is the scrolling div's height for five visible rows.
        Assert.Contains("<div id=""Gantt_ASP1"" style=""height:178px;overflow:auto;"">", mHtml)
    End Sub
End Class
