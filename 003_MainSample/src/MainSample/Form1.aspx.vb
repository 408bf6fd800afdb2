Imports PlexityHide.GTP
Imports System.Drawing

Namespace MainSample
''' <summary>
''' Builds a demo web page around a Gantt chart whose look is chosen by radio lists and check boxes
''' on the form. InitializeComponent configures the chart settings with a cell layout named
''' "Default" and two grid columns that use it, and it attaches those settings to Gantt_ASP1. On
''' every request, Page_Load restyles that layout and the time item area from the radio choices and
''' registers four named time item layouts. It then clears the grid and refills it with rows and
''' time items that look those layouts up by name. Two chart event handlers add hover titles to
''' clickable areas and mark a clicked time item as selected.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim CellLayout_ASP1 As PlexityHide.GTP.CellLayout = New PlexityHide.GTP.CellLayout
        Dim gridColumn_ASP1 As PlexityHide.GTP.GridColumn
        Dim gridColumn_ASP2 As PlexityHide.GTP.GridColumn
        Dim LineOption1 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
        Dim LineOption2 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
        Dim LineOption3 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
        Dim LineOption4 As PlexityHide.GTP.LineOption = New PlexityHide.GTP.LineOption
        gridColumn_ASP1 = New PlexityHide.GTP.GridColumn
        gridColumn_ASP2 = New PlexityHide.GTP.GridColumn
        Me.gantt_ASPSettings1 = New PlexityHide.GTP.WEB.Gantt_ASPSettings
        '
        'gantt_ASPSettings1
        '
        Me.gantt_ASPSettings1.Gantt.CollisionDetectionSyncron = False
        Me.gantt_ASPSettings1.Gantt.DateScalerHeight = 48
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeColor = System.Drawing.Color.AliceBlue
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeenabled = False
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.FishEyeMagnification = PlexityHide.GTP.FishEyeMagnification.NONE
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.LowerBound = New Date(1000, 1, 1, 0, 0, 0, 0)
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.MarkerTextColor = System.Drawing.Color.Black
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ResizeType = PlexityHide.GTP.ResizingType.RESIZE_NO
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ScaleMarkerColor = System.Drawing.Color.Black
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.ShowWeekNumbers = False
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.SpanTextColor = System.Drawing.Color.SlateGray
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StartOfWeek = System.DayOfWeek.Sunday
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StartTime = New Date(2003, 8, 5, 4, 40, 33, 773)
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.StopTime = New Date(2003, 9, 5, 7, 13, 44, 862)
        Me.gantt_ASPSettings1.Gantt.DateScalerProperties.UpperBound = New Date(8000, 1, 1, 0, 0, 0, 0)
        Me.gantt_ASPSettings1.Gantt.DrawPyjamas = True
        Me.gantt_ASPSettings1.Gantt.FocusedTimeItem = Nothing
        Me.gantt_ASPSettings1.Gantt.GridProperties.AutoCreateColumnsFromDataset = False
        Me.gantt_ASPSettings1.Gantt.GridProperties.BackColor = System.Drawing.SystemColors.Control
        Me.gantt_ASPSettings1.Gantt.GridProperties.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gantt_ASPSettings1.Gantt.GridProperties.BottomColor = System.Drawing.Color.White
        CellLayout_ASP1.BackgroundColor = System.Drawing.Color.Gainsboro
        CellLayout_ASP1.BackgroundUse = True
        CellLayout_ASP1.DeSelectedColor = System.Drawing.SystemColors.Highlight
        CellLayout_ASP1.EndEllipsis = False
        CellLayout_ASP1.Font = New System.Drawing.Font("OCRB", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
        CellLayout_ASP1.FontColor = System.Drawing.Color.Purple
        CellLayout_ASP1.HeaderBackgroundColor = System.Drawing.Color.DarkKhaki
        CellLayout_ASP1.HeaderBackgroundGradiantColor = System.Drawing.SystemColors.ControlLight
        CellLayout_ASP1.HorzAlign = System.Drawing.StringAlignment.Near
        CellLayout_ASP1.ImageIndex_Select = -1
        CellLayout_ASP1.ImageIndex_UnSelect = -1
        LineOption1.Color = System.Drawing.Color.LightGray
        LineOption1.Use = True
        LineOption1.Width = 1
        CellLayout_ASP1.LineBottom = LineOption1
        LineOption2.Color = System.Drawing.Color.LightGray
        LineOption2.Use = False
        LineOption2.Width = 1
        CellLayout_ASP1.LineLeft = LineOption2
        LineOption3.Color = System.Drawing.Color.LightGray
        LineOption3.Use = True
        LineOption3.Width = 1
        CellLayout_ASP1.LineRight = LineOption3
        LineOption4.Color = System.Drawing.Color.LightGray
        LineOption4.Use = False
        LineOption4.Width = 1
        CellLayout_ASP1.LineTop = LineOption4
        CellLayout_ASP1.MinHeight = 19
        CellLayout_ASP1.Name = "Default"
        CellLayout_ASP1.Padding = New System.Drawing.Rectangle(0, 0, 0, 0)
        CellLayout_ASP1.SelectedColor = System.Drawing.SystemColors.Highlight
        CellLayout_ASP1.Spacing = New System.Drawing.Rectangle(0, 0, 0, 0)
        CellLayout_ASP1.VertAlign = System.Drawing.StringAlignment.Center
        Me.gantt_ASPSettings1.Gantt.GridProperties.CellLayouts.Add(CellLayout_ASP1)
        gridColumn_ASP1.AllowMove = True
        gridColumn_ASP1.AllowResize = True
        gridColumn_ASP1.ColumnDerivedFromDS = False
        gridColumn_ASP1.DataSourceColumn = Nothing
        gridColumn_ASP1.DataSourceColumnType = Nothing
        gridColumn_ASP1.Hide = False
        gridColumn_ASP1.LayoutName = "Default"
        gridColumn_ASP1.ReadOnly = False
        gridColumn_ASP1.SortEnable = False
        gridColumn_ASP1.Title = "First"
        gridColumn_ASP1.Tree = False
        gridColumn_ASP1.Type = PlexityHide.GTP.CellType.ct_Standard
        gridColumn_ASP1.Width = 300
        gridColumn_ASP2.AllowMove = True
        gridColumn_ASP2.AllowResize = True
        gridColumn_ASP2.ColumnDerivedFromDS = False
        gridColumn_ASP2.DataSourceColumn = Nothing
        gridColumn_ASP2.DataSourceColumnType = Nothing
        gridColumn_ASP2.Hide = False
        gridColumn_ASP2.LayoutName = "Default"
        gridColumn_ASP2.ReadOnly = False
        gridColumn_ASP2.SortEnable = False
        gridColumn_ASP2.Title = "Second"
        gridColumn_ASP2.Tree = True
        gridColumn_ASP2.Type = PlexityHide.GTP.CellType.ct_Standard
        gridColumn_ASP2.Width = 300
        Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(gridColumn_ASP1)
        Me.gantt_ASPSettings1.Gantt.GridProperties.Columns.Add(gridColumn_ASP2)
        Me.gantt_ASPSettings1.Gantt.GridProperties.DrawPyjamas = True
        Me.gantt_ASPSettings1.Gantt.GridProperties.HasHeader = True
        Me.gantt_ASPSettings1.Gantt.GridProperties.ImageList = Nothing
        Me.gantt_ASPSettings1.Gantt.GridProperties.PyjamasColor = System.Drawing.SystemColors.ControlLight
        Me.gantt_ASPSettings1.Gantt.GridProperties.PyjamasGradientColor = System.Drawing.SystemColors.ControlLightLight
        Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataMember = Nothing
        Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataSource = Nothing
        Me.gantt_ASPSettings1.Gantt.GridProperties.RootNodes_DataSourceList = Nothing
        Me.gantt_ASPSettings1.Gantt.GridWidth = 250
        Me.gantt_ASPSettings1.Gantt.ImageList = Nothing
        Me.gantt_ASPSettings1.Gantt.Location = New System.Drawing.Point(0, 0)
        Me.gantt_ASPSettings1.Gantt.Name = "Gantt"
        Me.gantt_ASPSettings1.Gantt.PyjamasColor = System.Drawing.SystemColors.ControlLightLight
        Me.gantt_ASPSettings1.Gantt.PyjamasGradientColor = System.Drawing.SystemColors.ControlLight
        Me.gantt_ASPSettings1.Gantt.Size = New System.Drawing.Size(648, 392)
        Me.gantt_ASPSettings1.Gantt.TabIndex = 0
        Me.gantt_ASPSettings1.Gantt.TodayLine = True
        Me.gantt_ASPSettings1.Gantt.VerticalDayStripes = False
        Me.gantt_ASPSettings1.Gantt.VerticalDayStripes_Days = New Boolean(6) {True, False, False, False, False, False, True}
        Me.gantt_ASPSettings1.Gantt.VerticalLines = True
        Me.gantt_ASPSettings1.Gantt_ASP = Me.Gantt_ASP1

    End Sub

    ''' <summary>
    ''' Declared WithEvents so the OnAreaAttributes and OnTimeItem_ClientClick handlers below can
    ''' bind to it with Handles clauses.
    ''' </summary>
    Protected WithEvents Gantt_ASP1 As PlexityHide.GTP.WEB.Gantt_ASP
    Protected Label1 As System.Web.UI.WebControls.Label

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' InitializeComponent runs before the base Init, so the chart settings are rebuilt on
        ' every request before Page_Load changes them.
        MyBase.OnInit(e)
    End Sub

#End Region
    Protected Label2 As System.Web.UI.WebControls.Label
    Protected Label3 As System.Web.UI.WebControls.Label
    Protected Label4 As System.Web.UI.WebControls.Label
    Protected Label5 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Its selected value, "1" to "4", picks one of four colour sets for the span, square, romb and
    ''' line layouts that Page_Load registers.
    ''' </summary>
    Protected RBLTimeItemColor As System.Web.UI.WebControls.RadioButtonList
    Protected Label10 As System.Web.UI.WebControls.Label
    Protected Label6 As System.Web.UI.WebControls.Label
    Protected Label7 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Its selected value, "1" to "4", restyles the "Default" cell layout that both grid columns
    ''' use.
    ''' </summary>
    Protected RBLGridColors As System.Web.UI.WebControls.RadioButtonList
    Protected cbRelations As System.Web.UI.WebControls.CheckBox
    Protected cbTimeItemTexts As System.Web.UI.WebControls.CheckBox

    ''' <summary>
    ''' Adds a row under parent, or as a root row when parent is Nothing, and fills cell 0 and cell
    ''' 1 with s1 and s2; s3 is not written to any cell.
    ''' </summary>
    Private Function AddDemoRow(ByVal parent As GridNode, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String) As GridNode
        Dim gn As GridNode
        If parent IsNot Nothing Then
            gn = parent.SubNodes.AddNode
        Else
            gn = Gantt_ASP1.Gantt.Grid.GridStructure.RootNodes.AddNode
        End If
        gn.GetCell(0).Content.Value = s1
        gn.GetCell(1).Content.Value = s2
        Return gn
    End Function
    ''' <summary>
    ''' Registers a gradient time item layout under Name, so that AddDemoTimeItem can later find it
    ''' with GetFromName.
    ''' </summary>
    Private Function AddDemoTimeItemLayout(ByVal Name As String, ByVal c1 As Color, ByVal c2 As Color, ByVal ts As TimeItemStyle) As TimeItemLayout
        Dim til As New TimeItemLayout
        til.Name = Name
        gantt_ASPSettings1.Gantt.TimeItemLayouts.Add(til)
        til.Color = c1
        til.GradientColor = c2
        til.BrushKind = BrushKind.BrushKindGradient
        til.TimeItemStyle = ts
        ' Only the romb style gets a fixed size of 25; every other style keeps the layout's
        ' default size.
        If til.TimeItemStyle = TimeItemStyle.TimeItemStyleRoundRectRomb Then
            til.FixedSize = 25
            til.FixedSizeUse = True
        End If
        ' The 10-unit insets at the top and bottom make each item thinner than its row.
        til.TopInset = 10
        til.BottomInset = 10
        til.SelectHandles = Color.Black


        Return til
    End Function
    ''' <summary>
    ''' Adds an item to the first layer of the row's Gantt row. start is an offset in days from the
    ''' date scaler's StartTime, and stop is a length in days counted from that start. For example,
    ''' (5, 13) runs from day 5 to day 18, and (-4, 3) runs from 4 days before StartTime to 1 day
    ''' before it.
    ''' </summary>
    Private Function AddDemoTimeItem(ByVal gn As GridNode, ByVal start As Integer, ByVal [stop] As Integer, ByVal aTimeItemLayoutName As String) As TimeItem
        Dim ti As TimeItem = GanttRow.FromGridNode(gn).Layers(0).AddNewTimeItem()

        ti.Start = Gantt_ASP1.Gantt.DateScaler.StartTime.AddDays(start)
        ti.Stop = ti.Start.AddDays([stop])
        ti.TimeItemLayout = gantt_ASPSettings1.Gantt.TimeItemLayouts.GetFromName(aTimeItemLayoutName)
        Return ti
    End Function

    ''' <summary>
    ''' Runs on postbacks as well as on first load, so the chart is fully rebuilt from the current
    ''' control values on each request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not IsPostBack Then
        End If
        '
        Dim dynamicCellLayout As CellLayout
        ' Both grid columns name "Default" as their LayoutName, so changing this one layout
        ' restyles every cell. A value other than "1" to "3" keeps the colours set in
        ' InitializeComponent, and "4" changes only the font.
        dynamicCellLayout = Gantt_ASP1.Gantt.Grid.CellLayouts.GetFromName("Default")
        If RBLGridColors.SelectedItem.Value = "1" Then
            dynamicCellLayout.HeaderBackgroundColor = Color.Wheat
            dynamicCellLayout.Font = New Font("Geneva", 10)
            dynamicCellLayout.BackgroundColor = Color.WhiteSmoke
        Else
            If RBLGridColors.SelectedItem.Value = "2" Then
                dynamicCellLayout.HeaderBackgroundColor = Color.White
                dynamicCellLayout.Font = New Font("Terminal", 8)
                dynamicCellLayout.BackgroundColor = Color.White
            Else
                If RBLGridColors.SelectedItem.Value = "3" Then
                    dynamicCellLayout.HeaderBackgroundColor = Color.Beige
                    dynamicCellLayout.Font = New Font("Times", 12)
                    dynamicCellLayout.BackgroundColor = Color.PeachPuff
                Else
                    If RBLGridColors.SelectedItem.Value = "4" Then
                        dynamicCellLayout.Font = New Font("Helvetica", 10)
                    End If
                End If
            End If
        End If
        '
        If RBLTimeItemArea.SelectedItem.Value = "2" Then
            ' Choice "1", or any value not listed here, leaves the pyjamas colour and the area
            ' background as configured.
            Gantt_ASP1.Gantt.PyjamasColor = Color.Thistle
            Gantt_ASP1.Gantt.TimeItemArea.BackColor = Color.SaddleBrown
        Else
            If RBLTimeItemArea.SelectedItem.Value = "3" Then
                Gantt_ASP1.Gantt.PyjamasColor = Color.Green
                Gantt_ASP1.Gantt.TimeItemArea.BackColor = Color.SeaShell
            Else
                If RBLTimeItemArea.SelectedItem.Value = "4" Then
                    Gantt_ASP1.Gantt.PyjamasColor = Color.Green
                    Gantt_ASP1.Gantt.TimeItemArea.BackColor = Color.YellowGreen
                End If
            End If
        End If
        '
        ' Add layouts et al and mutate
        ' Go for wild colors and put them in just anywhere
        If RBLTimeItemColor.SelectedItem.Value = "1" Then
            ' All four branches register the same four names, "span", "square", "romb" and "line",
            ' because the rows added below ask for exactly these names.
            AddDemoTimeItemLayout("span", Color.Tomato, Color.Red, TimeItemStyle.TimeItemStyleSpan) 'span
            AddDemoTimeItemLayout("square", Color.BlueViolet, Color.DarkBlue, TimeItemStyle.TimeItemStyleRoundRect) 'square
            AddDemoTimeItemLayout("romb", Color.White, Color.Lavender, TimeItemStyle.TimeItemStyleRoundRectRomb) 'romb
            AddDemoTimeItemLayout("line", Color.BlanchedAlmond, Color.Aquamarine, TimeItemStyle.TimeItemStyleLine) 'line
        Else
            If RBLTimeItemColor.SelectedItem.Value = "2" Then
                'Autumn
                AddDemoTimeItemLayout("span", Color.Azure, Color.Aquamarine, TimeItemStyle.TimeItemStyleSpan) 'span
                AddDemoTimeItemLayout("square", Color.Brown, Color.BurlyWood, TimeItemStyle.TimeItemStyleRoundRect) 'square
                AddDemoTimeItemLayout("romb", Color.LightGray, Color.DarkGray, TimeItemStyle.TimeItemStyleRoundRectRomb) 'romb
                AddDemoTimeItemLayout("line", Color.BlanchedAlmond, Color.Aquamarine, TimeItemStyle.TimeItemStyleLine) 'line
            Else
                If RBLTimeItemColor.SelectedItem.Value = "3" Then
                    'Really somber
                    AddDemoTimeItemLayout("span", Color.BlueViolet, Color.Blue, TimeItemStyle.TimeItemStyleSpan) 'span
                    AddDemoTimeItemLayout("square", Color.Black, Color.LightGray, TimeItemStyle.TimeItemStyleRoundRect) 'square
                    AddDemoTimeItemLayout("romb", Color.GreenYellow, Color.Green, TimeItemStyle.TimeItemStyleRoundRectRomb) 'romb
                    AddDemoTimeItemLayout("line", Color.CadetBlue, Color.Lavender, TimeItemStyle.TimeItemStyleLine) 'line
                Else
                    If RBLTimeItemColor.SelectedItem.Value = "4" Then
                        'nineties pc
                        AddDemoTimeItemLayout("span", Color.Yellow, Color.YellowGreen, TimeItemStyle.TimeItemStyleSpan) 'span
                        AddDemoTimeItemLayout("square", Color.Bisque, Color.Beige, TimeItemStyle.TimeItemStyleRoundRect) 'square
                        AddDemoTimeItemLayout("romb", Color.White, Color.WhiteSmoke, TimeItemStyle.TimeItemStyleRoundRectRomb) 'romb
                        AddDemoTimeItemLayout("line", Color.Violet, Color.DarkBlue, TimeItemStyle.TimeItemStyleLine) 'line
                    End If
                End If
            End If
        End If

        '
        Gantt_ASP1.Gantt.Grid.RootNodes.Clear()
        ' Clearing the root nodes first means each request's rows replace the previous set rather
        ' than adding to it.
        Dim i As Integer
        Dim mom_1 As GridNode
        Dim mom_2 As GridNode
        Dim mom_3 As GridNode
        Dim kid_1 As GridNode

        Dim ac_1 As TimeItem
        Dim ac_2 As TimeItem
        ' Ten passes, each adding two root rows with five child rows apiece, give 20 root rows and
        ' 120 rows in all.
        For i = 0 To 9
            mom_1 = AddDemoRow(Nothing, "Power" + i.ToString, "Extra" + i.ToString, i.ToString)
            AddDemoTimeItem(mom_1, 1, 10, "span")
            '
            ' The next two row will have communication
            '
            kid_1 = AddDemoRow(mom_1, "Extra", "Upwards", i.ToString)
            AddDemoTimeItem(kid_1, 5, 13, "square")

            mom_2 = AddDemoRow(mom_1, "More", "Reality", "")
            AddDemoTimeItem(mom_2, 5, 13, "square")

            mom_3 = AddDemoRow(mom_1, "Detail", "Positive", "")
            ' Kept so this item, on the "Detail" row of the first tree, can become the source of a
            ' link.
            ac_1 = AddDemoTimeItem(mom_3, 5, 5, "square")
            AddDemoTimeItem(mom_3, 11, 17, "square")

            kid_1 = AddDemoRow(mom_1, "Positive", "Complete", "")
            ' With start 11 and length 1, this is a one-day item covering days 11 to 12.
            AddDemoTimeItem(kid_1, 11, 1, "romb")

            kid_1 = AddDemoRow(mom_1, "True", "Everyday", "")
            '
            ' and the second
            '
            mom_1 = AddDemoRow(Nothing, "Power", "Upwards", "")
            AddDemoTimeItem(mom_1, 5, 15, "span")
            ' A negative start places this item before the scaler's StartTime, from day -4 to day
            ' -1.
            AddDemoTimeItem(mom_1, -4, 3, "line")

            kid_1 = AddDemoRow(mom_1, "Extra", "Upwards", "")
            ' Kept as the link target and as the holder of the optional text, on the "Extra" child
            ' of the second tree.
            ac_2 = AddDemoTimeItem(kid_1, 5, 13, "square")

            mom_2 = AddDemoRow(mom_1, "More", "Reality", "")
            AddDemoTimeItem(mom_2, 5, 13, "square")

            mom_3 = AddDemoRow(mom_1, "Energy", "Positive", i.ToString)
            AddDemoTimeItem(mom_3, 5, 5, "square")
            AddDemoTimeItem(mom_3, 11, 17, "square")

            kid_1 = AddDemoRow(mom_1, "Positive", "Complete", "")
            AddDemoTimeItem(kid_1, 11, 1, "romb")

            kid_1 = AddDemoRow(mom_1, "True", "Everyday", "")

            ' Each pass links that pass's ac_1 to its ac_2, so checking the box adds ten
            ' single-arrow links drawn as 3-wide lines.
            If cbRelations.Checked Then
                Dim tir As TimeItemLink
                tir = gantt_ASPSettings1.Gantt.TimeItemLinks.AddLink(ac_1, ac_2)
                tir.TimeItemLinkDrawStyle = TimeItemLinkDrawStyle.TIME_ITEM_LINK_DRAW_STYLE_Line
                tir.TimeItemLinkStyle = TimeItemLinkStyle.TimeItemLinkSinglearrow
                tir.Width = 3
            End If
            ' The text is added to the item's collection first and given its content afterwards,
            ' once per pass.
            If cbTimeItemTexts.Checked Then
                Dim timeItemText As New TimeItemText
                ac_2.TimeItemTexts.Add(timeItemText)
                timeItemText.Text = "Place data here..."
            End If
        Next

    End Sub
    ''' <summary>
    ''' Its checked state is not read anywhere in this class.
    ''' </summary>
    Protected cbUserDraw As System.Web.UI.WebControls.CheckBox
    Protected Label8 As System.Web.UI.WebControls.Label
    Protected Label9 As System.Web.UI.WebControls.Label
    Protected Label11 As System.Web.UI.WebControls.Label
    Protected Label12 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Declared WithEvents so its SelectedIndexChanged handler can bind. Page_Load reads its value
    ''' directly on every request.
    ''' </summary>
    Protected WithEvents RBLTimeItemArea As System.Web.UI.WebControls.RadioButtonList

    Private Sub RBLTimeItemArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBLTimeItemArea.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Holds the chart configuration built in InitializeComponent, which attaches it to Gantt_ASP1
    ''' through the Gantt_ASP property.
    ''' </summary>
    Protected WithEvents gantt_ASPSettings1 As PlexityHide.GTP.WEB.Gantt_ASPSettings

    ''' <summary>
    ''' e.Result carries the attribute text for a chart area. A Title attribute is put in front of
    ''' it so the browser shows a hover hint, and area kinds not listed here pass through unchanged.
    ''' </summary>
    Private Sub Gantt_ASP1_OnAreaAttributes(ByVal aGantt As PlexityHide.GTP.WEB.Gantt_ASP, ByVal e As PlexityHide.GTP.WEB.AreaAttributeEventArgs) Handles Gantt_ASP1.OnAreaAttributes
        If e.AreaKind = PlexityHide.GTP.WEB.AreaKind.akTimeItem Then
            ' The spaces before and after the attribute keep it apart from any attributes already
            ' in e.Result.
            e.Result = " Title=""You are now over a time item""  " + e.Result
        Else
            ' The move back and move forward scale areas share one hint, and the scale in and
            ' scale out areas share another.
            If e.AreaKind = PlexityHide.GTP.WEB.AreaKind.akScaleMoveBack OrElse e.AreaKind = PlexityHide.GTP.WEB.AreaKind.akScaleMoveForward Then
                e.Result = " Title=""Click here to move in time""  " + e.Result
            Else
                If e.AreaKind = PlexityHide.GTP.WEB.AreaKind.akScaleIn OrElse e.AreaKind = PlexityHide.GTP.WEB.AreaKind.akScaleOut Then
                    e.Result = " Title=""Click here to change the time resolution ""  " + e.Result
                Else

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the clicked time item as selected on the server when the click event is raised.
    ''' </summary>
    Private Sub Gantt_ASP1_OnTimeItem_ClientClick(ByVal aGantt As PlexityHide.GTP.Gantt, ByVal e As PlexityHide.GTP.TimeItemEventArgs) Handles Gantt_ASP1.OnTimeItem_ClientClick
        e.TimeItem.Selected = True

    End Sub

    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
End Class
End Namespace
