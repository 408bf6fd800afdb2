Imports System.Drawing
Imports PlexityHide.GTP
Imports PlexityHide.GTP.WEB
Namespace Sample2
	''' <summary>
	''' Builds a demo Gantt page: the page configures the chart in InitializeComponent, then
	''' Page_Load fills it with rows and time bars through the two helper functions.
	''' </summary>
	Public Class WebForm1
		Inherits System.Web.UI.Page
		''' <summary>
		''' Created in InitializeComponent, which holds the grid, column and date scale setup and
		''' ends by pointing its Gantt_ASP at Gantt_ASP1.
		''' </summary>
		Protected gantt_ASPSettings1 As PlexityHide.GTP.WEB.Gantt_ASPSettings
		Protected HyperLink1 As System.Web.UI.WebControls.HyperLink
		Protected Gantt_ASP1 As PlexityHide.GTP.WEB.Gantt_ASP

		''' <summary>
		''' Adds a top-level row when parent is Nothing, otherwise a child of parent, and fills
		''' cells 0 to 2, which line up with the three columns added in InitializeComponent; the
		''' second of these is the tree column.
		''' </summary>
		Private Function AddDemoRow(ByVal parent As GridNode, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String) As GridNode
			Dim gn As GridNode
			If Not parent Is Nothing Then
				gn = parent.SubNodes.AddNode()
			Else
				gn = Gantt_ASP1.Gantt.Grid.GridStructure.RootNodes.AddNode()
			End If
			gn.GetCell(0).Content.Value = s1
			gn.GetCell(1).Content.Value = s2
			gn.GetCell(2).Content.Value = s3
			Return gn
		End Function

		''' <summary>
		''' Puts one bar on the row's first layer; start is a day offset from the date scale's
		''' start, and [stop] is a length in days, not an end day.
		''' </summary>
		Private Function AddDemoTimeItem(ByVal gn As GridNode, ByVal start As Integer, ByVal [stop] As Integer, ByVal c1 As System.Drawing.Color, ByVal c2 As System.Drawing.Color, ByVal ts As TimeItemStyle) As TimeItem
			Dim ti As TimeItem = GanttRow.FromGridNode(gn).Layers(0).AddNewTimeItem()

			ti.Start = Gantt_ASP1.Gantt.DateScaler.StartTime.AddDays(start)
			' For example, start 5 and [stop] 13 give a bar from day 5 to day 18 after the scale
			' start.
			ti.Stop = ti.Start.AddDays([stop])
			ti.TimeItemLayout = New TimeItemLayout()
			ti.TimeItemLayout.Color = c1
			ti.TimeItemLayout.GradientColor = c2
			ti.TimeItemLayout.BrushKind = BrushKind.b_Ellipse
			ti.TimeItemLayout.TimeItemStyle = ts
			ti.TimeItemLayout.TopInset = 10
			ti.TimeItemLayout.BottomInset = 10

			Return ti
		End Function

		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			If Not IsPostBack Then


			End If

			' Rows are rebuilt on every request, postbacks included, so clearing first leaves only
			' the rows added below.
			Gantt_ASP1.Gantt.Grid.RootNodes.Clear()
			Dim root1 As GridNode = AddDemoRow(Nothing, "High", "x1", "")
			Dim ti1 As TimeItem = AddDemoTimeItem(root1, 1, 10, Color.Azure, Color.Aquamarine, TimeItemStyle.ts_Round)
			Dim ti2 As TimeItem = AddDemoTimeItem(AddDemoRow(root1, "High", "x11", ""), 5, 13, Color.Brown, Color.BurlyWood, TimeItemStyle.ts_Layout)
			Dim ti3 As TimeItem = AddDemoTimeItem(AddDemoRow(root1, "High", "x12", ""), 5, 13, Color.Brown, Color.BurlyWood, TimeItemStyle.ts_Layout)
			Dim node13 As GridNode = AddDemoRow(root1, "High", "x13", "")
			Dim ti4 As TimeItem = AddDemoTimeItem(node13, 5, 5, Color.Brown, Color.BurlyWood, TimeItemStyle.ts_Layout)
			' node13 gets a second bar, days 11 to 28, after its first bar of days 5 to 10.
			ti4 = AddDemoTimeItem(node13, 11, 17, Color.Brown, Color.BurlyWood, TimeItemStyle.ts_Layout)

			' A length of 1 gives a one-day bar, from day 11 to day 12.
			Dim ti99 As TimeItem = AddDemoTimeItem(AddDemoRow(root1, "High", "x14", ""), 11, 1, Color.Black, Color.DarkGray, TimeItemStyle.ts_Progress)

			Dim node15 As GridNode = AddDemoRow(root1, "High", "x15", "")

			Dim node2 As GridNode = AddDemoRow(Nothing, "High", "x2", "")
			Dim node3 As GridNode = AddDemoRow(Nothing, "High", "x3", "")
			Dim node4 As GridNode = AddDemoRow(Nothing, "High", "x4", "")
			Dim node5 As GridNode = AddDemoRow(Nothing, "High", "x5", "")
			Dim node6 As GridNode = AddDemoRow(Nothing, "High", "x6", "")
			' These repeat the "x6" text as further top-level rows; the returned nodes are not
			' kept.
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")
			AddDemoRow(Nothing, "High", "x6", "")



		End Sub

		''' <summary>
		''' InitializeComponent runs before the base OnInit, so the settings are linked to
		''' Gantt_ASP1 before Page_Load runs.
		''' </summary>
		Protected Overrides Sub OnInit(ByVal e As EventArgs)
			'
			'CODEGEN
			'
			InitializeComponent()
			MyBase.OnInit(e)
		End Sub


		Private Sub InitializeComponent()
			Dim CellLayout1 As PlexityHide.GTP.CellLayout = New PlexityHide.GTP.CellLayout
			Dim CellLayout2 As PlexityHide.GTP.CellLayout = New PlexityHide.GTP.CellLayout
			Dim LineOption1 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption2 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption3 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption4 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption5 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim CellLayout3 As PlexityHide.GTP.CellLayout = New PlexityHide.GTP.CellLayout
			Dim LineOption6 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption7 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption8 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption9 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption10 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption11 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim LineOption12 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
			Dim Column1 As PlexityHide.GTP.GridColumn = New PlexityHide.GTP.GridColumn
			Dim Column2 As PlexityHide.GTP.GridColumn = New PlexityHide.GTP.GridColumn
			Dim Column3 As PlexityHide.GTP.GridColumn = New PlexityHide.GTP.GridColumn
			Me.gantt_ASPSettings1 = New PlexityHide.GTP.WEB.Gantt_ASPSettings
			Me.gantt_ASPSettings1.Gantt.BackColor = System.Drawing.Color.White
			Me.gantt_ASPSettings1.Gantt.CollisionDetectionSyncron = False
			Me.gantt_ASPSettings1.Gantt.DateScalerHeight = 48
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeColor = System.Drawing.Color.AliceBlue
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeenabled = False
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeMagnification = PlexityHide.GTP.FishEyeMagnification.mag_Tiny
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.LowerBound = New Date(1000, 1, 1, 0, 0, 0, 0)
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.MarkerTextColor = System.Drawing.Color.Blue
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ResizeType = PlexityHide.GTP.ResizingType.rt_TimeSpan
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ScaleMarkerColor = System.Drawing.Color.Black
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ShowWeekNumbers = False
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.SpanTextColor = System.Drawing.Color.SlateGray
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StartOfWeek = System.DayOfWeek.Sunday
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StartTime = New Date(2004, 3, 5, 0, 0, 0, 0)
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StopTime = New Date(2004, 4, 3, 0, 0, 0, 0)
			Me.gantt_ASPSettings1.Gantt.DateScalerProperties.UpperBound = New Date(8000, 1, 1, 0, 0, 0, 0)
			Me.gantt_ASPSettings1.Gantt.DrawPyjamas = True
			Me.gantt_ASPSettings1.Gantt.FocusedTimeItem = Nothing
			Me.gantt_ASPSettings1.Gantt.GridProperties.AutoCreateColumnsFromDataset = False
			Me.gantt_ASPSettings1.Gantt.GridProperties.BackColor = System.Drawing.Color.White
			Me.gantt_ASPSettings1.Gantt.GridProperties.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Me.gantt_ASPSettings1.Gantt.GridProperties.BottomColor = System.Drawing.Color.White
			CellLayout1.BackgroundColor = System.Drawing.Color.BlanchedAlmond
			CellLayout1.BackgroundUse = True
			CellLayout1.DeSelectedColor = System.Drawing.SystemColors.Highlight
			CellLayout1.EndEllipsis = False
			CellLayout1.Font = New System.Drawing.Font("Times New Roman", 8.0!, System.Drawing.FontStyle.Underline)
			CellLayout1.FontColor = System.Drawing.SystemColors.ControlText
			CellLayout1.HeaderBackgroundColor = System.Drawing.Color.LightCoral
			CellLayout1.HeaderBackgroundGradiantColor = System.Drawing.Color.FromArgb(255, 192, 128)
			CellLayout1.HorzAlign = System.Drawing.StringAlignment.Near
			CellLayout1.ImageIndex_Select = -1
			CellLayout1.ImageIndex_UnSelect = -1
			LineOption1.Color = System.Drawing.Color.LightGray
			LineOption1.Use = True
			LineOption1.Width = 1
			CellLayout1.LineBottom = LineOption1
			LineOption2.Color = System.Drawing.Color.Brown
			LineOption2.Use = True
			LineOption2.Width = 1
			CellLayout1.LineLeft = LineOption2
			LineOption3.Color = System.Drawing.Color.Brown
			LineOption3.Use = False
			LineOption3.Width = 1
			CellLayout1.LineRight = LineOption3
			LineOption4.Color = System.Drawing.Color.LightGray
			LineOption4.Use = False
			LineOption4.Width = 1
			CellLayout1.LineTop = LineOption4
			CellLayout1.MinHeight = 19
			CellLayout1.Name = "Default"
			CellLayout1.Padding = New System.Drawing.Rectangle(2, 2, 2, 2)
			CellLayout1.SelectedColor = System.Drawing.SystemColors.Highlight
			CellLayout1.Spacing = New System.Drawing.Rectangle(2, 2, 2, 2)
			CellLayout1.VertAlign = System.Drawing.StringAlignment.Near
			CellLayout2.BackgroundColor = System.Drawing.Color.White
			CellLayout2.BackgroundUse = False
			CellLayout2.DeSelectedColor = System.Drawing.SystemColors.Highlight
			CellLayout2.EndEllipsis = False
			CellLayout2.Font = New System.Drawing.Font("Times New Roman", 14.0!)
			CellLayout2.FontColor = System.Drawing.SystemColors.ControlText
			CellLayout2.HeaderBackgroundColor = System.Drawing.Color.Purple
			CellLayout2.HeaderBackgroundGradiantColor = System.Drawing.SystemColors.ControlLight
			CellLayout2.HorzAlign = System.Drawing.StringAlignment.Near
			CellLayout2.ImageIndex_Select = -1
			CellLayout2.ImageIndex_UnSelect = -1
			LineOption5.Color = System.Drawing.Color.LightGray
			LineOption5.Use = True
			LineOption5.Width = 1
			CellLayout2.LineBottom = LineOption5
			LineOption6.Color = System.Drawing.Color.LightGray
			LineOption6.Use = False
			LineOption6.Width = 1
			CellLayout2.LineLeft = LineOption6
			LineOption7.Color = System.Drawing.Color.LightGray
			LineOption7.Use = True
			LineOption7.Width = 1
			CellLayout2.LineRight = LineOption7
			LineOption8.Color = System.Drawing.Color.LightGray
			LineOption8.Use = False
			LineOption8.Width = 1
			CellLayout2.LineTop = LineOption8
			CellLayout2.MinHeight = 19
			CellLayout2.Name = "Anotherone"
			CellLayout2.Padding = New System.Drawing.Rectangle(0, 0, 0, 0)
			CellLayout2.SelectedColor = System.Drawing.SystemColors.Highlight
			CellLayout2.Spacing = New System.Drawing.Rectangle(0, 0, 0, 0)
			CellLayout2.VertAlign = System.Drawing.StringAlignment.Near
			CellLayout3.BackgroundColor = System.Drawing.Color.White
			CellLayout3.BackgroundUse = False
			CellLayout3.DeSelectedColor = System.Drawing.SystemColors.Highlight
			CellLayout3.EndEllipsis = False
			CellLayout3.Font = New System.Drawing.Font("Times New Roman", 14.0!)
			CellLayout3.FontColor = System.Drawing.SystemColors.ControlText
			CellLayout3.HeaderBackgroundColor = System.Drawing.SystemColors.ControlDark
			CellLayout3.HeaderBackgroundGradiantColor = System.Drawing.SystemColors.ControlLight
			CellLayout3.HorzAlign = System.Drawing.StringAlignment.Near
			CellLayout3.ImageIndex_Select = -1
			CellLayout3.ImageIndex_UnSelect = -1
			LineOption9.Color = System.Drawing.Color.LightGray
			LineOption9.Use = True
			LineOption9.Width = 1
			CellLayout3.LineBottom = LineOption9
			LineOption10.Color = System.Drawing.Color.LightGray
			LineOption10.Use = False
			LineOption10.Width = 1
			CellLayout3.LineLeft = LineOption10
			LineOption11.Color = System.Drawing.Color.LightGray
			LineOption11.Use = True
			LineOption11.Width = 1
			CellLayout3.LineRight = LineOption11
			LineOption12.Color = System.Drawing.Color.LightGray
			LineOption12.Use = False
			LineOption12.Width = 1
			CellLayout3.LineTop = LineOption12
			CellLayout3.MinHeight = 19
			CellLayout3.Name = "<new>"
			CellLayout3.Padding = New System.Drawing.Rectangle(0, 0, 0, 0)
			CellLayout3.SelectedColor = System.Drawing.SystemColors.Highlight
			CellLayout3.Spacing = New System.Drawing.Rectangle(0, 0, 0, 0)
			CellLayout3.VertAlign = System.Drawing.StringAlignment.Near
			Me.gantt_ASPSettings1.Gantt.GridProperties.CellLayouts.Add(CellLayout1)
			Me.gantt_ASPSettings1.Gantt.GridProperties.CellLayouts.Add(CellLayout2)
			Me.gantt_ASPSettings1.Gantt.GridProperties.CellLayouts.Add(CellLayout3)
			Column1.AllowMove = True
			Column1.AllowResize = True
			Column1.ColumnDerivedFromDS = False
			Column1.DataSourceColumn = Nothing
			Column1.DataSourceColumnType = Nothing
			Column1.Hide = False
			Column1.LayoutName = "Default"
			Column1.ReadOnly = False
			Column1.SortEnable = False
			Column1.Title = "Col1"
			Column1.Tree = False
			Column1.Type = PlexityHide.GTP.CellType.ct_Text
			Column1.Width = 50
			Column2.AllowMove = True
			Column2.AllowResize = True
			Column2.ColumnDerivedFromDS = False
			Column2.DataSourceColumn = Nothing
			Column2.DataSourceColumnType = Nothing
			Column2.Hide = False
			Column2.LayoutName = "Default"
			Column2.ReadOnly = False
			Column2.SortEnable = False
			Column2.Title = "Tree"
			Column2.Tree = True
			Column2.Type = PlexityHide.GTP.CellType.ct_Text
			Column2.Width = 50
			Column3.AllowMove = True
			Column3.AllowResize = True
			Column3.ColumnDerivedFromDS = False
			Column3.DataSourceColumn = Nothing
			Column3.DataSourceColumnType = Nothing
			Column3.Hide = False
			Column3.LayoutName = "Default"
			Column3.ReadOnly = False
			Column3.SortEnable = False
			Column3.Title = "Col3"
			Column3.Tree = False
			Column3.Type = PlexityHide.GTP.CellType.ct_Text
			Column3.Width = 50
			Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(Column1)
			Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(Column2)
			Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(Column3)
			Me.gantt_ASPSettings1.Gantt.GridProperties.DrawPyjamas = True
			Me.gantt_ASPSettings1.Gantt.GridProperties.HasHeader = True
			Me.gantt_ASPSettings1.Gantt.GridProperties.ImageList = Nothing
			Me.gantt_ASPSettings1.Gantt.GridProperties.PyjamasColor = System.Drawing.SystemColors.ControlLight
			Me.gantt_ASPSettings1.Gantt.GridProperties.PyjamasGradientColor = System.Drawing.SystemColors.ControlLightLight
			Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataMember = Nothing
			Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataSource = Nothing
			Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataSourceList = Nothing
			Me.gantt_ASPSettings1.Gantt.GridWidth = 150
			Me.gantt_ASPSettings1.Gantt.ImageList = Nothing
			Me.gantt_ASPSettings1.Gantt.Location = New System.Drawing.Point(0, 0)
			Me.gantt_ASPSettings1.Gantt.Name = "Gantt"
			Me.gantt_ASPSettings1.Gantt.PyjamasColor = System.Drawing.Color.Snow
			Me.gantt_ASPSettings1.Gantt.PyjamasGradientColor = System.Drawing.Color.FromArgb(255, 192, 128)
			Me.gantt_ASPSettings1.Gantt.Size = New System.Drawing.Size(432, 456)
			Me.gantt_ASPSettings1.Gantt.TabIndex = 0
			Me.gantt_ASPSettings1.Gantt.TodayLine = True
			Me.gantt_ASPSettings1.Gantt.VerticalDayStripes = False
			Me.gantt_ASPSettings1.Gantt.VerticalDayStripes_Days = New Boolean() {True, False, False, False, False, False, True}
			Me.gantt_ASPSettings1.Gantt.VerticalLines = True
			Me.gantt_ASPSettings1.Gantt_ASP = Me.Gantt_ASP1
		End Sub

	End Class
End Namespace
