Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports PlexityHide.GTP
Imports PlexityHide.GTP.WEB
Imports System.Drawing.Drawing2D

Namespace Sample1
    Public Class WebForm1
        Inherits System.Web.UI.Page
        ''' <summary>
        ''' Built in InitializeComponent, which ends by binding it to Gantt_ASP1.
        ''' </summary>
        Protected gantt_ASPSettings1 As Gantt_ASPSettings
        Protected WithEvents Gantt_ASP1 As PlexityHide.GTP.WEB.Gantt_ASP


#Region " Codice generato da Progettazione Web Form "
        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            '
            ' CODEGEN: La chiamata richiesta da Progettazione Web Form.
            '
            InitializeComponent()
            MyBase.OnInit(e)

        End Sub

        '''<summary>
        ''' Metodo richiesto per il supporto della finestra di progettazione - non modificare
        ''' il contenuto con l'editor del codice.
        '''</summary>
        Private Sub InitializeComponent()
            Dim CellLayout1 As New CellLayout
            Dim LineOption8 As New LineOption
            Dim LineOption7 As New LineOption
            Dim LineOption6 As New LineOption
            Dim LineOption5 As New LineOption
            Dim GridColumn1 As PlexityHide.GTP.GridColumn
            Dim GridColumn2 As PlexityHide.GTP.GridColumn
            Dim GridNode1 As PlexityHide.GTP.GridNode
            Dim GridNode2 As PlexityHide.GTP.GridNode
            Dim GridNode3 As PlexityHide.GTP.GridNode
            GridColumn1 = New PlexityHide.GTP.GridColumn
            GridColumn2 = New PlexityHide.GTP.GridColumn
            GridNode1 = New PlexityHide.GTP.GridNode
            GridNode2 = New PlexityHide.GTP.GridNode
            GridNode3 = New PlexityHide.GTP.GridNode
            Me.gantt_ASPSettings1 = New PlexityHide.GTP.WEB.Gantt_ASPSettings
            '
            'gantt_ASPSettings1
            '
            Me.gantt_ASPSettings1.Gantt.BackColor = System.Drawing.Color.White
            Me.gantt_ASPSettings1.Gantt.DateScalerHeight = 48
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeColor = System.Drawing.Color.AliceBlue
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeenabled = False
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeMagnification = PlexityHide.GTP.FishEyeMagnification.Small
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.LowerBound = New Date(1000, 1, 1, 0, 0, 0, 0)
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.MarkerTextColor = System.Drawing.Color.Black
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ResizeType = PlexityHide.GTP.ResizingType.SmoothLeft
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ScaleMarkerColor = System.Drawing.Color.Black
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ShowWeekNumbers = False
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.SpanTextColor = System.Drawing.Color.SlateGray
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StartOfWeek = System.DayOfWeek.Sunday
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StartTime = New Date(2003, 8, 5, 4, 40, 33, 773)
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StopTime = New Date(2003, 9, 5, 7, 13, 44, 862)
            Me.gantt_ASPSettings1.Gantt.DateScalerProperties.UpperBound = New Date(8000, 1, 1, 0, 0, 0, 0)
            Me.gantt_ASPSettings1.Gantt.DrawPyjamas = False
            Me.gantt_ASPSettings1.Gantt.FocusedTimeItem = Nothing
            Me.gantt_ASPSettings1.Gantt.GridProperties.AutoCreateColumnsFromDataset = False
            Me.gantt_ASPSettings1.Gantt.GridProperties.BackColor = System.Drawing.Color.White
            Me.gantt_ASPSettings1.Gantt.GridProperties.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.gantt_ASPSettings1.Gantt.GridProperties.BottomColor = System.Drawing.Color.White
            CellLayout1.BackgroundColor = System.Drawing.Color.WhiteSmoke
            CellLayout1.BackgroundUse = False
            CellLayout1.DeSelectedColor = System.Drawing.SystemColors.Highlight
            CellLayout1.EndEllipsis = False
            CellLayout1.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0)
            CellLayout1.FontColor = System.Drawing.SystemColors.ControlText
            CellLayout1.HeaderBackgroundColor = System.Drawing.Color.FromArgb(255, 192, 192)
            CellLayout1.HeaderBackgroundGradiantColor = System.Drawing.SystemColors.ControlLight
            CellLayout1.HorzAlign = System.Drawing.StringAlignment.Near
            CellLayout1.ImageIndex_Select = -1
            CellLayout1.ImageIndex_UnSelect = -1
            LineOption8.Color = System.Drawing.Color.LightGray
            LineOption8.Use = True
            LineOption8.Width = 1
            CellLayout1.LineBottom = LineOption8
            LineOption7.Color = System.Drawing.Color.LightGray
            LineOption7.Use = False
            LineOption7.Width = 1
            CellLayout1.LineLeft = LineOption7
            LineOption6.Color = System.Drawing.Color.LightGray
            LineOption6.Use = True
            LineOption6.Width = 1
            CellLayout1.LineRight = LineOption6
            LineOption5.Color = System.Drawing.Color.LightGray
            LineOption5.Use = False
            LineOption5.Width = 1
            CellLayout1.LineTop = LineOption5
            CellLayout1.MinHeight = 25
            CellLayout1.Name = "Default"
            CellLayout1.Padding = New System.Drawing.Rectangle(0, 0, 0, 0)
            CellLayout1.SelectedColor = System.Drawing.SystemColors.Highlight
            CellLayout1.Spacing = New System.Drawing.Rectangle(0, 0, 0, 0)
            CellLayout1.VertAlign = System.Drawing.StringAlignment.Near
            Me.gantt_ASPSettings1.Gantt.GridProperties.CellLayouts.Add(CellLayout1)
            '
            'GridColumn1
            '
            GridColumn1.AllowMove = True
            GridColumn1.AllowResize = True
            GridColumn1.ColumnDerivedFromDS = False
            GridColumn1.DataSourceColumn = Nothing
            GridColumn1.DataSourceColumnType = Nothing
            GridColumn1.Hide = False
            GridColumn1.LayoutName = "Default"
            GridColumn1.ReadOnly = False
            GridColumn1.Title = "First"
            GridColumn1.Tree = True
            GridColumn1.Type = PlexityHide.GTP.CellType.StringCell
            GridColumn1.Width = 150
            '
            'GridColumn2
            '
            GridColumn2.AllowMove = True
            GridColumn2.AllowResize = True
            GridColumn2.ColumnDerivedFromDS = False
            GridColumn2.DataSourceColumn = Nothing
            GridColumn2.DataSourceColumnType = Nothing
            GridColumn2.Hide = False
            GridColumn2.LayoutName = "Default"
            GridColumn2.ReadOnly = False
            GridColumn2.Title = "second"
            GridColumn2.Tree = False
            GridColumn2.Type = PlexityHide.GTP.CellType.StringCell
            GridColumn2.Width = 150
            Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(GridColumn1)
            Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(GridColumn2)
            Me.gantt_ASPSettings1.Gantt.GridProperties.DrawPyjamas = True
            Me.gantt_ASPSettings1.Gantt.GridProperties.HasHeader = True
            Me.gantt_ASPSettings1.Gantt.GridProperties.ImageList = Nothing
            Me.gantt_ASPSettings1.Gantt.GridProperties.PyjamasColor = System.Drawing.SystemColors.ControlLight
            Me.gantt_ASPSettings1.Gantt.GridProperties.PyjamasGradientColor = System.Drawing.SystemColors.ControlLightLight
            '
            'GridNode1
            '
            GridNode1.Expanded = False
            GridNode1.ParentNode = Nothing
            GridNode1.RowSelected = False
            GridNode1.SubNodes_DataMember = Nothing
            GridNode1.SubNodes_DataSource = Nothing
            GridNode1.UserReference = Nothing
            '
            'GridNode2
            '
            GridNode2.Expanded = False
            GridNode2.ParentNode = Nothing
            GridNode2.RowSelected = False
            GridNode2.SubNodes_DataMember = Nothing
            GridNode2.SubNodes_DataSource = Nothing
            GridNode2.UserReference = Nothing
            '
            'GridNode3
            '
            GridNode3.Expanded = False
            GridNode3.ParentNode = Nothing
            GridNode3.RowSelected = False
            GridNode3.SubNodes_DataMember = Nothing
            GridNode3.SubNodes_DataSource = Nothing
            GridNode3.UserReference = Nothing
            Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes.Add(GridNode1)
            Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes.Add(GridNode2)
            Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes.Add(GridNode3)
            Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataMember = Nothing
            Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataSource = Nothing
            Me.gantt_ASPSettings1.Gantt.GridWidth = 200
            Me.gantt_ASPSettings1.Gantt.ImageList = Nothing
            Me.gantt_ASPSettings1.Gantt.Location = New System.Drawing.Point(0, 0)
            Me.gantt_ASPSettings1.Gantt.Name = "Gantt"
            Me.gantt_ASPSettings1.Gantt.PyjamasColor = System.Drawing.Color.BurlyWood
            Me.gantt_ASPSettings1.Gantt.PyjamasGradientColor = System.Drawing.Color.FromArgb(255, 192, 192)
            Me.gantt_ASPSettings1.Gantt.Size = New System.Drawing.Size(632, 392)
            Me.gantt_ASPSettings1.Gantt.TabIndex = 0
            Me.gantt_ASPSettings1.Gantt.TodayLine = True
            Me.gantt_ASPSettings1.Gantt.VerticalDayStripes = True
            Me.gantt_ASPSettings1.Gantt.VerticalDayStripes_Days = New Boolean() {True, False, False, False, False, False, True}
            Me.gantt_ASPSettings1.Gantt.VerticalLines = True
            Me.gantt_ASPSettings1.Gantt_ASP = Me.Gantt_ASP1

        End Sub

#End Region


        ''' <summary>
        ''' Rebuilds the whole sample chart on every load; clearing the root nodes first stops rows
        ''' from an earlier request from piling up.
        ''' </summary>
        Private Sub Gantt_ASP1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Gantt_ASP1.Load
            Gantt_ASP1.Gantt.Grid.GridStructure.RootNodes.Clear()

            Gantt_ASP1.Gantt.CollisionDetectionSyncron = True

            ' On the first request the visible span is today through 15 days later; on postback
            ' the control's own StartTime and StopTime are used unchanged.
            If Not Me.IsPostBack Then
                Gantt_ASP1.StartTime = DateTime.Today
                Gantt_ASP1.StopTime = DateTime.Today.AddDays(15)
            End If

            ' The date scaler must hold the span before TimeToPixel is called in the loop below.
            Gantt_ASP1.Gantt.DateScaler.TimeSpanSet(Gantt_ASP1.StartTime, Gantt_ASP1.StopTime)

            ' Replaces the font of the "Default" layout that InitializeComponent registered for
            ' both columns.
            Gantt_ASP1.Gantt.Grid.CellLayouts.GetFromName("Default").Font = New Font("Times", 12)

            Dim tmphg As GridNode
            Dim tmphgsub As GridNode

            Dim firsttimeItem As TimeItem = Nothing
            Dim thirdTimeItem As TimeItem = Nothing

            Dim bmp As Bitmap
            Dim bmpg As Graphics
            Dim bmpheight As Unit

            Dim i As Integer = 0

            Dim tmptimeitem As TimeItem
            Dim tmplink As TimeItemLink
            Dim RowRect As Rectangle
            Dim y As Integer
            Dim x As Integer
            Dim x2 As Integer
            Dim y2 As Integer
            ' Runs 15 times (i = 0 to 14), each adding a root row and one sub row: 30 rows in all.
            Do
                'root
                tmphg = Gantt_ASP1.Gantt.Grid.GridStructure.RootNodes.AddNode()
                tmphg.GetCell(0).Content.Value = "Hello"

                'subnode
                tmphgsub = tmphg.SubNodes.AddNode()
                tmphgsub.GetCell(0).Content.Value = "Sub Hello"

                '==inizialization of timeitem row 1==
                tmptimeitem = GanttRow.FromGridNode(tmphg).Layers(0).AddNewTimeItem()
                ' Root item covers days 5 to 10 from today.
                tmptimeitem.Start = DateTime.Today.AddDays(5)
                tmptimeitem.Stop = tmptimeitem.Start.AddDays(5)
                tmptimeitem.TimeItemLayout = New TimeItemLayout
                tmptimeitem.TimeItemLayout.Color = Color.Red
                tmptimeitem.TimeItemLayout.TimeItemStyle = TimeItemStyle.Bevel
                tmptimeitem.TimeItemLayout.TopInset = 10
                tmptimeitem.TimeItemLayout.BottomInset = 10
                ' Only the first root item is kept, as the link source.
                If i = 0 Then
                    firsttimeItem = tmptimeitem
                End If

                '==inizialization of timeitem row 2==
                tmptimeitem = GanttRow.FromGridNode(tmphgsub).Layers(0).AddNewTimeItem()
                ' Days 15 to 20, so on the first load it begins exactly where the visible span
                ' ends.
                tmptimeitem.Start = DateTime.Today.AddDays(15)
                tmptimeitem.Stop = tmptimeitem.Start.AddDays(5)
                tmptimeitem.TimeItemLayout = New TimeItemLayout
                tmptimeitem.TimeItemLayout.Color = Color.Plum
                tmptimeitem.TimeItemLayout.TimeItemStyle = TimeItemStyle.Bevel
                tmptimeitem.TimeItemLayout.TopInset = 10
                tmptimeitem.TimeItemLayout.BottomInset = 10
                ' The sub row's item from the fifth pass (i = 4) becomes the link target.
                If i = 4 Then
                    thirdTimeItem = tmptimeitem
                End If

                '==inizialization of timeitem row 3==
                tmptimeitem = GanttRow.FromGridNode(tmphgsub).Layers(0).AddNewTimeItem()
                ' Days 7 to 21, in the same sub row and layer as the day 15 to 20 item, so the two
                ' overlap.
                tmptimeitem.Start = DateTime.Today.AddDays(7)
                tmptimeitem.Stop = tmptimeitem.Start.AddDays(14)
                tmptimeitem.TimeItemLayout = New TimeItemLayout
                tmptimeitem.TimeItemLayout.Color = Color.CadetBlue
                tmptimeitem.TimeItemLayout.TimeItemStyle = TimeItemStyle.Bevel
                tmptimeitem.TimeItemLayout.TopInset = 10
                tmptimeitem.TimeItemLayout.BottomInset = 10

                ' ------------------------------------------------
                ' Ok Start addying elements to the track
                ' we are on row 3
                'controllo posizione dell'aggiunta!
                x = Gantt_ASP1.Gantt.DateScaler.TimeToPixel(tmptimeitem.Start)
                x2 = Gantt_ASP1.Gantt.DateScaler.TimeToPixel(tmptimeitem.Stop)

                y = Gantt_ASP1.Gantt.DateScaler.TimeToPixel(tmptimeitem.Start)
                y2 = Gantt_ASP1.Gantt.DateScaler.TimeToPixel(tmptimeitem.Stop)


                ' Bounds of the sub row in the chart; y takes its height.
                RowRect = GanttRow.FromGridNode(tmphgsub).Rect()
                y = RowRect.Height

                ' ------------------------------------------------
                ' ok add elements we are on row 3
                i += 1
            Loop While i <= 14

            ' Joins the first root item to the fifth pass's sub item with a dotted line routed
            ' vertically and then horizontally.
            If firsttimeItem IsNot Nothing AndAlso thirdTimeItem IsNot Nothing Then
                tmplink = Gantt_ASP1.Gantt.TimeItemLinks.AddLink(firsttimeItem, thirdTimeItem)
                tmplink.TimeItemLinkStyle = TimeItemLinkStyle.DotLine
                tmplink.TimeItemLinkDrawStyle = TimeItemLinkDrawStyle.VertAndHorzLine
            End If

            'Disegna un immagine temporanea che e' una copia della rappresentazione del gannt
            bmp = New Bitmap(Gantt_ASP1.Gantt.Grid.Bitmap)
            ' Draws the grid into a copy of its own bitmap.
            bmpg = Graphics.FromImage(bmp)

            'disegna il contenuto del gantt (dentro) all'immagine temporanea
            Gantt_ASP1.Gantt.Grid.DrawToGraphic(bmpg)
            ' Graphics is released before the bitmap it draws on.
            bmpg.Dispose()
            bmp.Dispose()

            ' Height of the top row is taken as the height of every row.
            Dim RowRect2 As Rectangle = GanttRow.FromGridNode(Gantt_ASP1.Gantt.Grid.GridStructure.TopNode).Rect()

            ' Shows five rows plus the date scaler and 5 pixels of margin; for a 25 pixel row and
            ' the 48 pixel scaler, 25*5 + 48 + 5 = 178 pixels.
            bmpheight = Unit.Pixel(RowRect2.Height * 5 + Gantt_ASP1.Gantt.DateScalerHeight + 5)

            Gantt_ASP1.Height = bmpheight
        End Sub

        ''' <summary>
        ''' Each item has its own TimeItemLayout, so recoloring it turns only the clicked item blue.
        ''' </summary>
        Private Sub Gantt_ASP1_OnTimeItem_ClientClick(ByVal aGantt As Gantt, ByVal e As TimeItemEventArgs) Handles Gantt_ASP1.OnTimeItem_ClientClick
            e.TimeItem.TimeItemLayout.Color = Color.Blue
        End Sub

        ''' <summary>
        ''' Node clicks on the client are handled here but cause no change.
        ''' </summary>
        Private Sub Gantt_ASP1_OnNode_ClientClick(ByVal aGrid As Grid, ByVal e As NodeEventArgs) Handles Gantt_ASP1.OnNode_ClientClick
        End Sub
    End Class
End Namespace
