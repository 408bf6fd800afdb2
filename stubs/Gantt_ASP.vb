' Stand-in for the missing Gantt component library: the web control that shows a Gantt as an
' HTML grid beside a PNG chart with an image map, and answers the chart's clicks by postback.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Web.Caching
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace PlexityHide.GTP.WEB

    Public Enum AreaKind
        TimeItem
        akTimeItem = TimeItem
        ExtraRow
        akScaleMoveBack
        akScaleMoveForward
        akScaleIn
        akScaleOut
    End Enum

    Public Class AreaAttributeEventArgs
        Inherits EventArgs

        Public Sub New(ByVal kind As AreaKind, ByVal result As String)
            AreaKind = kind
            Me.Result = result
        End Sub

        Public ReadOnly Property AreaKind As AreaKind
        Public Property Result As String
    End Class

    ' Holds the designer's Gantt; handing it a control makes that control show this Gantt.
    Public Class Gantt_ASPSettings
        Private mGantt_ASP As Gantt_ASP

        Public ReadOnly Property Gantt As New Gantt

        Public Property Gantt_ASP As Gantt_ASP
            Get
                Return mGantt_ASP
            End Get
            Set(ByVal value As Gantt_ASP)
                mGantt_ASP = value
                value.Gantt = Gantt
            End Set
        End Property
    End Class

    Public Class Gantt_ASP
        Inherits WebControl
        Implements IPostBackEventHandler

        Private Const ImagePage As String = "~/PlexityHide/GTP/WEB/GTPImg.aspx?filename="

        Public Event OnAreaAttributes(ByVal aGantt As Gantt_ASP, ByVal e As AreaAttributeEventArgs)
        Public Event OnTimeItem_ClientClick(ByVal aGantt As Gantt, ByVal e As TimeItemEventArgs)
        Public Event OnNode_ClientClick(ByVal aGrid As Grid, ByVal e As NodeEventArgs)

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property Gantt As New Gantt
        Public Property UseColumnWidths As Boolean

        ' The shown span, kept in ViewState over postbacks; until it is set, the DateScaler's.
        Public Property StartTime As Date
            Get
                Return CDate(If(ViewState("StartTime"), Gantt.DateScaler.StartTime))
            End Get
            Set(ByVal value As Date)
                ViewState("StartTime") = value
            End Set
        End Property

        Public Property StopTime As Date
            Get
                Return CDate(If(ViewState("StopTime"), Gantt.DateScaler.StopTime))
            End Get
            Set(ByVal value As Date)
                ViewState("StopTime") = value
            End Set
        End Property

        ' An area's argument names its kind, then the row, layer and index of what it shows.
        Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim parts() As String = eventArgument.Split(":"c)
            Dim rows As List(Of GridNode) = Gantt.Grid.Rows()
            Dim span As TimeSpan = StopTime - StartTime
            Dim start As Date = StartTime
            Select Case CType([Enum].Parse(GetType(AreaKind), parts(0)), AreaKind)
                Case AreaKind.TimeItem
                    Dim aLayer As Layer = GanttRow.FromGridNode(rows(CInt(parts(1)))).Layers(CInt(parts(2)))
                    RaiseEvent OnTimeItem_ClientClick(Gantt, New TimeItemEventArgs(aLayer.TimeItems(CInt(parts(3)))))
                    Return
                Case AreaKind.ExtraRow
                    RaiseEvent OnNode_ClientClick(Gantt.Grid, New NodeEventArgs(rows(CInt(parts(1)))))
                    Return
                Case AreaKind.akScaleMoveBack
                    start -= TimeSpan.FromTicks(span.Ticks \ 2)
                Case AreaKind.akScaleMoveForward
                    start += TimeSpan.FromTicks(span.Ticks \ 2)
                Case AreaKind.akScaleIn
                    span = TimeSpan.FromTicks(span.Ticks \ 2)
                Case AreaKind.akScaleOut
                    span += span
            End Select
            StartTime = start
            StopTime = start + span
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Gantt.DateScaler.TimeSpanSet(StartTime, StopTime)
        End Sub

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            MyBase.AddAttributesToRender(writer)
            If Not Height.IsEmpty Then writer.AddStyleAttribute(HtmlTextWriterStyle.Overflow, "auto")
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            Dim html As New StringBuilder("<table cellspacing=""0"" cellpadding=""0""><tr><td valign=""top"">")
            RenderGrid(html)
            html.Append("</td><td valign=""top"">")
            RenderChart(html)
            writer.Write(html.Append("</td></tr></table>").ToString())
        End Sub

        Private Shared Function Css(ByVal c As Color) As String
            Return "#" & (c.ToArgb() And &HFFFFFF).ToString("X6")
        End Function

        ' A cell of the grid: its content in a box of the row's height, cut to the column's width
        ' where the columns' widths are used.
        Private Sub AppendCell(ByVal html As StringBuilder, ByVal tag As String, ByVal style As String, ByVal height As Integer, ByVal column As GridColumn, ByVal content As Object)
            html.AppendFormat("<{0}><div style=""height:{1}px;overflow:hidden;white-space:nowrap;padding:0 3px;{2}", tag, height, style)
            If UseColumnWidths Then html.AppendFormat("width:{0}px;", column.Width)
            html.AppendFormat(""">{0}</div></{1}>", content, tag)
        End Sub

        Private Sub RenderGrid(ByVal html As StringBuilder)
            Dim aGrid As Grid = Gantt.Grid
            Dim columns As List(Of GridColumn) = aGrid.ShownColumns()
            html.Append("<table cellspacing=""0"" cellpadding=""0"" style=""border-collapse:collapse""><tr>")
            For Each column As GridColumn In columns
                AppendCell(html, "th", "background-color:" & Css(aGrid.LayoutOf(column).HeaderBackgroundColor) & ";", Gantt.DateScalerHeight, column, column.Title)
            Next
            html.Append("</tr>")
            For Each node As GridNode In aGrid.Rows()
                html.Append("<tr>")
                For c As Integer = 0 To columns.Count - 1
                    Dim layout As CellLayout = aGrid.LayoutOf(columns(c))
                    Dim f As Font = layout.Font
                    Dim style As String = String.Format(CultureInfo.InvariantCulture, "font-family:'{0}';font-size:{1}pt;color:{2};", f.Name, f.SizeInPoints, Css(layout.FontColor))
                    If f.Bold Then style &= "font-weight:bold;"
                    If f.Italic Then style &= "font-style:italic;"
                    If f.Underline Then style &= "text-decoration:underline;"
                    If layout.BackgroundUse Then style &= "background-color:" & Css(layout.BackgroundColor) & ";"
                    If columns(c).Tree Then style &= "padding-left:" & (3 + node.Depth * 12) & "px;"
                    AppendCell(html, "td", style, aGrid.RowHeight, columns(c), node.GetCell(c).Content.Value)
                Next
                html.Append("</tr>")
            Next
            html.Append("</table>")
        End Sub

        ' The chart: a header band with the dates and the navigation boxes, then one band a row
        ' with its time items, and the links over them. Each item, row and box gets an area.
        Private Sub RenderChart(ByVal html As StringBuilder)
            Dim scaler As DateScaler = Gantt.DateScaler
            Dim rows As List(Of GridNode) = Gantt.Grid.Rows()
            Dim bands As List(Of Rectangle) = rows.Select(Function(node) GanttRow.FromGridNode(node).Rect()).ToList()
            Dim top As Integer = Gantt.DateScalerHeight
            Dim width As Integer = scaler.Width
            Dim height As Integer = top + Math.Max(1, rows.Count) * Gantt.Grid.RowHeight
            Dim areas As New StringBuilder
            Dim itemRects As New Dictionary(Of TimeItem, Rectangle)
            Dim ms As New MemoryStream
            Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp), textFont As New Font(FontFamily.GenericSansSerif, 7)
                g.Clear(Color.White)
                g.DrawString(scaler.StartTime.ToString("d MMM yyyy") & " - " & scaler.StopTime.ToString("d MMM yyyy"), textFont, Brushes.Black, 20, 2)
                If scaler.StopTime - scaler.StartTime < TimeSpan.FromDays(1000) Then
                    Dim day As Date = scaler.StartTime.Date.AddDays(1)
                    While day < scaler.StopTime
                        Dim x As Integer = scaler.TimeToPixel(day)
                        g.DrawLine(Pens.Gray, x, top - 6, x, top)
                        day = day.AddDays(1)
                    End While
                End If
                For r As Integer = 0 To rows.Count - 1
                    Using brush As New SolidBrush(If(Gantt.DrawPyjamas AndAlso r Mod 2 = 1, Gantt.PyjamasColor, Gantt.TimeItemArea.BackColor))
                        g.FillRectangle(brush, bands(r))
                    End Using
                    Dim layers As List(Of Layer) = GanttRow.FromGridNode(rows(r)).Layers
                    For l As Integer = 0 To layers.Count - 1
                        For i As Integer = 0 To layers(l).TimeItems.Count - 1
                            Dim item As TimeItem = layers(l).TimeItems(i)
                            Dim rect As Rectangle = DrawTimeItem(g, item, bands(r), textFont)
                            itemRects(item) = rect
                            AddArea(areas, AreaKind.TimeItem, rect, ":" & r & ":" & l & ":" & i)
                        Next
                    Next
                Next
                For Each link As TimeItemLink In Gantt.TimeItemLinks
                    If itemRects.ContainsKey(link.First) AndAlso itemRects.ContainsKey(link.Second) Then DrawLink(g, link, itemRects(link.First), itemRects(link.Second))
                Next
                For r As Integer = 0 To rows.Count - 1
                    AddArea(areas, AreaKind.ExtraRow, bands(r), ":" & r)
                Next
                Dim boxes() As AreaKind = {AreaKind.akScaleMoveBack, AreaKind.akScaleIn, AreaKind.akScaleOut, AreaKind.akScaleMoveForward}
                Dim boxLeft() As Integer = {2, width - 58, width - 38, width - 18}
                For b As Integer = 0 To 3
                    Dim box As New Rectangle(boxLeft(b), Math.Max(0, top - 18), 16, 16)
                    g.FillRectangle(Brushes.LightGray, box)
                    g.DrawRectangle(Pens.DimGray, box)
                    g.DrawString("<+->".Substring(b, 1), textFont, Brushes.Black, box.Left + 4, box.Top + 2)
                    AddArea(areas, boxes(b), box, "")
                Next
                bmp.Save(ms, ImageFormat.Png)
            End Using
            Dim key As String = Guid.NewGuid().ToString("N")
            Page.Cache.Insert(key, ms, Nothing, Date.Now.AddMinutes(5), Cache.NoSlidingExpiration)
            html.AppendFormat("<img src=""{0}"" width=""{1}"" height=""{2}"" border=""0"" usemap=""#{3}_map"" alt="""" />", ResolveUrl(ImagePage & key), width, height, ClientID)
            html.AppendFormat("<map name=""{0}_map"">", ClientID).Append(areas).Append("</map>")
        End Sub

        ' A time item: a box in its layout's colour within the insets (kept to a third of the row
        ' each), its texts inside, and handles at its ends where it is selected.
        Private Function DrawTimeItem(ByVal g As Graphics, ByVal item As TimeItem, ByVal band As Rectangle, ByVal textFont As Font) As Rectangle
            Dim layout As TimeItemLayout = item.TimeItemLayout
            Dim x1 As Integer = Gantt.DateScaler.TimeToPixel(item.Start)
            Dim x2 As Integer = Math.Max(x1 + 1, Gantt.DateScaler.TimeToPixel(item.Stop))
            Dim y1 As Integer = band.Top + Math.Min(layout.TopInset, band.Height \ 3)
            Dim y2 As Integer = band.Bottom - Math.Min(layout.BottomInset, band.Height \ 3)
            Dim rect As New Rectangle(x1, y1, x2 - x1, y2 - y1)
            Using brush As New SolidBrush(layout.Color)
                g.FillRectangle(brush, rect)
            End Using
            For Each text As TimeItemText In item.TimeItemTexts
                g.DrawString(text.Text, textFont, Brushes.Black, x1 + 2, y1)
            Next
            If item.Selected Then
                Using brush As New SolidBrush(If(layout.SelectHandles.IsEmpty, Color.Black, layout.SelectHandles))
                    Dim middle As Integer = (rect.Top + rect.Bottom) \ 2
                    g.FillRectangle(brush, x1 - 2, middle - 2, 5, 5)
                    g.FillRectangle(brush, x2 - 3, middle - 2, 5, 5)
                End Using
            End If
            Return rect
        End Function

        ' A link: from the end of its first item to the start of its second, straight or
        ' down then across, dotted for DotLine.
        Private Shared Sub DrawLink(ByVal g As Graphics, ByVal link As TimeItemLink, ByVal first As Rectangle, ByVal second As Rectangle)
            Using pen As New Pen(Color.Black, link.Width)
                If link.TimeItemLinkStyle = TimeItemLinkStyle.DotLine Then pen.DashStyle = DashStyle.Dot
                Dim a As New Point(first.Right, (first.Top + first.Bottom) \ 2)
                Dim b As New Point(second.Left, (second.Top + second.Bottom) \ 2)
                If link.TimeItemLinkDrawStyle = TimeItemLinkDrawStyle.VertAndHorzLine Then
                    g.DrawLines(pen, {a, New Point(a.X, b.Y), b})
                Else
                    g.DrawLine(pen, a, b)
                End If
            End Using
        End Sub

        ' An area's attributes: by default the link that posts the hit back to this control, as
        ' the page's OnAreaAttributes handler leaves them.
        Private Sub AddArea(ByVal areas As StringBuilder, ByVal kind As AreaKind, ByVal rect As Rectangle, ByVal argument As String)
            Dim e As New AreaAttributeEventArgs(kind, " href=""" & Page.ClientScript.GetPostBackClientHyperlink(Me, kind.ToString() & argument) & """ ")
            RaiseEvent OnAreaAttributes(Me, e)
            areas.AppendFormat("<area shape=""rect"" coords=""{0},{1},{2},{3}""{4}>", rect.Left, rect.Top, rect.Right, rect.Bottom, e.Result)
        End Sub
    End Class

End Namespace
