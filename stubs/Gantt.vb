' Stand-in for the missing Gantt component library: the Gantt model (grid, rows, time items,
' layouts, links and date scaler) that the four sample sites build and the web control draws.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace PlexityHide.GTP

    Public Enum FishEyeMagnification
        NONE
        mag_Tiny
        Small
    End Enum

    Public Enum ResizingType
        RESIZE_NO
        rt_TimeSpan
        SmoothLeft
    End Enum

    Public Enum CellType
        ct_Text
        ct_Standard = ct_Text
        StringCell = ct_Text
    End Enum

    Public Enum TimeItemStyle
        ts_Layout
        ts_Round
        TimeItemStyleRoundRect = ts_Round
        ts_Progress
        TimeItemStyleSpan
        TimeItemStyleRoundRectRomb
        TimeItemStyleLine
        Bevel
    End Enum

    Public Enum BrushKind
        b_Ellipse
        BrushKindGradient
    End Enum

    Public Enum TimeItemLinkStyle
        TimeItemLinkSinglearrow
        DotLine
    End Enum

    Public Enum TimeItemLinkDrawStyle
        TIME_ITEM_LINK_DRAW_STYLE_Line
        VertAndHorzLine
    End Enum

    Public Class Gantt
        Public Sub New()
            Grid = New Grid(Me)
            DateScaler = New DateScaler(Me)
            TimeItemArea = New TimeItemArea(Me)
        End Sub

        Public ReadOnly Property Grid As Grid
        Public ReadOnly Property DateScaler As DateScaler
        Public ReadOnly Property TimeItemArea As TimeItemArea
        Public ReadOnly Property TimeItemLayouts As New TimeItemLayouts
        Public ReadOnly Property TimeItemLinks As New TimeItemLinks

        Public ReadOnly Property GridProperties As Grid
            Get
                Return Grid
            End Get
        End Property

        Public ReadOnly Property DateScalerProperties As DateScaler
            Get
                Return DateScaler
            End Get
        End Property

        Public Property BackColor As Color = Color.White
        Public Property PyjamasColor As Color = Color.WhiteSmoke
        Public Property DrawPyjamas As Boolean
        Public Property DateScalerHeight As Integer = 40
        Public Property GridWidth As Integer = 200
        Public Property Size As New Size(600, 300)

        Public Property PyjamasGradientColor As Color
        Public Property CollisionDetectionSyncron As Boolean
        Public Property FocusedTimeItem As TimeItem
        Public Property ImageList As Object
        Public Property Location As Point
        Public Property Name As String
        Public Property TabIndex As Integer
        Public Property TodayLine As Boolean
        Public Property VerticalDayStripes As Boolean
        Public Property VerticalDayStripes_Days As Boolean()
        Public Property VerticalLines As Boolean
    End Class

    Public Class TimeItemArea
        Private ReadOnly mGantt As Gantt
        Private mBackColor As Color

        Friend Sub New(ByVal aGantt As Gantt)
            mGantt = aGantt
        End Sub

        Public Property BackColor As Color
            Get
                Return If(mBackColor.IsEmpty, mGantt.BackColor, mBackColor)
            End Get
            Set(ByVal value As Color)
                mBackColor = value
            End Set
        End Property
    End Class

    Public Class Grid
        Friend ReadOnly Gantt As Gantt

        Friend Sub New(ByVal aGantt As Gantt)
            Gantt = aGantt
            GridStructure = New GridStructure(Me)
        End Sub

        Public ReadOnly Property GridStructure As GridStructure
        Public ReadOnly Property CellLayouts As New CellLayouts
        Public ReadOnly Property Columns As New List(Of GridColumn)

        Public ReadOnly Property RootNodes As GridNodes
            Get
                Return GridStructure.RootNodes
            End Get
        End Property

        Public Property AutoCreateColumnsFromDataset As Boolean
        Public Property BackColor As Color
        Public Property BorderStyle As System.Windows.Forms.BorderStyle
        Public Property BottomColor As Color
        Public Property DrawPyjamas As Boolean
        Public Property HasHeader As Boolean
        Public Property ImageList As Object
        Public Property PyjamasColor As Color
        Public Property PyjamasGradientColor As Color
        Public Property RootNodes_DataMember As String
        Public Property RootNodes_DataSource As Object
        Public Property RootNodes_DataSourceList As Object

        ' Every node in tree order: each node is followed by its sub nodes.
        Friend Function Rows() As List(Of GridNode)
            Dim list As New List(Of GridNode)
            AddRows(RootNodes, list)
            Return list
        End Function

        Private Shared Sub AddRows(ByVal nodes As GridNodes, ByVal list As List(Of GridNode))
            For Each node As GridNode In nodes
                list.Add(node)
                AddRows(node.SubNodes, list)
            Next
        End Sub

        ' The largest MinHeight of the cell layouts, or 19 where there is none.
        Friend ReadOnly Property RowHeight As Integer
            Get
                Dim h As Integer = 0
                For Each layout As CellLayout In CellLayouts
                    h = Math.Max(h, layout.MinHeight)
                Next
                Return If(h > 0, h, 19)
            End Get
        End Property

        ' The columns shown: the grid's own, or one new column for each cell its nodes use.
        Friend Function ShownColumns() As List(Of GridColumn)
            If Columns.Count > 0 Then Return Columns
            Dim list As New List(Of GridColumn)
            For Each node As GridNode In Rows()
                While list.Count < node.CellCount
                    list.Add(New GridColumn)
                End While
            Next
            Return list
        End Function

        Friend Function LayoutOf(ByVal column As GridColumn) As CellLayout
            Return If(CellLayouts.GetFromName(column.LayoutName), New CellLayout)
        End Function

        Public ReadOnly Property Bitmap As Bitmap
            Get
                Dim width As Integer = 0
                For Each column As GridColumn In ShownColumns()
                    width += column.Width
                Next
                Return New Bitmap(Math.Max(1, width), Gantt.DateScalerHeight + Math.Max(1, Rows().Count) * RowHeight)
            End Get
        End Property

        Public Sub DrawToGraphic(ByVal g As Graphics)
            Dim columns As List(Of GridColumn) = ShownColumns()
            Dim y As Integer = Gantt.DateScalerHeight
            For Each node As GridNode In Rows()
                Dim x As Integer = 0
                For c As Integer = 0 To columns.Count - 1
                    Dim layout As CellLayout = LayoutOf(columns(c))
                    Using brush As New SolidBrush(layout.FontColor)
                        g.DrawString(CStr(node.GetCell(c).Content.Value), layout.Font, brush, New RectangleF(x, y, columns(c).Width, RowHeight))
                    End Using
                    x += columns(c).Width
                Next
                y += RowHeight
            Next
        End Sub
    End Class

    Public Class GridStructure
        Friend Sub New(ByVal aGrid As Grid)
            RootNodes = New GridNodes(aGrid, Nothing)
        End Sub

        Public ReadOnly Property RootNodes As GridNodes

        Public ReadOnly Property TopNode As GridNode
            Get
                Return If(RootNodes.Count > 0, RootNodes(0), Nothing)
            End Get
        End Property
    End Class

    Public Class GridNodes
        Inherits Collection(Of GridNode)
        Private ReadOnly mGrid As Grid
        Private ReadOnly mParent As GridNode

        Friend Sub New(ByVal aGrid As Grid, ByVal parent As GridNode)
            mGrid = aGrid
            mParent = parent
        End Sub

        Friend ReadOnly Property Grid As Grid
            Get
                Return If(mParent Is Nothing, mGrid, mParent.Grid)
            End Get
        End Property

        Public Function AddNode() As GridNode
            Dim node As New GridNode
            Add(node)
            Return node
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridNode)
            item.Owner = Me
            item.ParentNode = mParent
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class GridNode
        Private ReadOnly mCells As New List(Of Cell)
        Friend Owner As GridNodes
        Friend Row As GanttRow

        Public Sub New()
            SubNodes = New GridNodes(Nothing, Me)
        End Sub

        Public ReadOnly Property SubNodes As GridNodes

        Friend ReadOnly Property Grid As Grid
            Get
                Return If(Owner Is Nothing, Nothing, Owner.Grid)
            End Get
        End Property

        Friend ReadOnly Property CellCount As Integer
            Get
                Return mCells.Count
            End Get
        End Property

        Friend ReadOnly Property Depth As Integer
            Get
                Return If(ParentNode Is Nothing, 0, ParentNode.Depth + 1)
            End Get
        End Property

        Public Function GetCell(ByVal index As Integer) As Cell
            While mCells.Count <= index
                mCells.Add(New Cell)
            End While
            Return mCells(index)
        End Function

        Public Property ParentNode As GridNode
        Public Property Expanded As Boolean
        Public Property RowSelected As Boolean
        Public Property SubNodes_DataMember As String
        Public Property SubNodes_DataSource As Object
        Public Property UserReference As Object
    End Class

    Public Class Cell
        Public ReadOnly Property Content As New CellContent
    End Class

    Public Class CellContent
        Public Property Value As Object
    End Class

    Public Class GanttRow
        Private ReadOnly mNode As GridNode

        Private Sub New(ByVal node As GridNode)
            mNode = node
        End Sub

        Public ReadOnly Property Layers As New List(Of Layer) From {New Layer}

        ' The row of a node: the same one each time.
        Public Shared Function FromGridNode(ByVal node As GridNode) As GanttRow
            If node.Row Is Nothing Then node.Row = New GanttRow(node)
            Return node.Row
        End Function

        ' The row's rectangle in the chart, below the date scaler.
        Public Function Rect() As Rectangle
            Dim aGrid As Grid = mNode.Grid
            Dim height As Integer = aGrid.RowHeight
            Return New Rectangle(0, aGrid.Gantt.DateScalerHeight + aGrid.Rows().IndexOf(mNode) * height, aGrid.Gantt.DateScaler.Width, height)
        End Function
    End Class

    Public Class Layer
        Friend ReadOnly TimeItems As New List(Of TimeItem)

        Public Function AddNewTimeItem() As TimeItem
            Dim item As New TimeItem
            TimeItems.Add(item)
            Return item
        End Function
    End Class

    Public Class TimeItem
        Public Property Start As Date
        Public Property [Stop] As Date
        Public Property TimeItemLayout As New TimeItemLayout
        Public ReadOnly Property TimeItemTexts As New List(Of TimeItemText)
        Public Property Selected As Boolean
    End Class

    Public Class TimeItemText
        Public Property Text As String
    End Class

    Public Class TimeItemLayout
        Public Property Name As String
        Public Property Color As Color = Color.CornflowerBlue
        Public Property TopInset As Integer = 2
        Public Property BottomInset As Integer = 2
        Public Property SelectHandles As Color

        Public Property GradientColor As Color
        Public Property BrushKind As BrushKind
        Public Property TimeItemStyle As TimeItemStyle
        Public Property FixedSize As Integer
        Public Property FixedSizeUse As Boolean
    End Class

    Public Class TimeItemLayouts
        Inherits List(Of TimeItemLayout)

        Public Function GetFromName(ByVal name As String) As TimeItemLayout
            Return Find(Function(layout) layout.Name = name)
        End Function
    End Class

    Public Class TimeItemLink
        Friend Sub New(ByVal first As TimeItem, ByVal second As TimeItem)
            Me.First = first
            Me.Second = second
        End Sub

        Friend ReadOnly First As TimeItem
        Friend ReadOnly Second As TimeItem
        Public Property TimeItemLinkStyle As TimeItemLinkStyle
        Public Property TimeItemLinkDrawStyle As TimeItemLinkDrawStyle
        Public Property Width As Integer = 1
    End Class

    Public Class TimeItemLinks
        Inherits List(Of TimeItemLink)

        Public Function AddLink(ByVal first As TimeItem, ByVal second As TimeItem) As TimeItemLink
            Dim link As New TimeItemLink(first, second)
            Add(link)
            Return link
        End Function
    End Class

    Public Class CellLayout
        Public Property Name As String
        Public Property Font As New Font("Arial", 8)
        Public Property FontColor As Color = Color.Black
        Public Property BackgroundColor As Color = Color.White
        Public Property BackgroundUse As Boolean
        Public Property HeaderBackgroundColor As Color = SystemColors.Control
        Public Property MinHeight As Integer

        Public Property DeSelectedColor As Color
        Public Property EndEllipsis As Boolean
        Public Property HeaderBackgroundGradiantColor As Color
        Public Property HorzAlign As StringAlignment
        Public Property ImageIndex_Select As Integer
        Public Property ImageIndex_UnSelect As Integer
        Public Property LineBottom As LineOption
        Public Property LineLeft As LineOption
        Public Property LineRight As LineOption
        Public Property LineTop As LineOption
        Public Property Padding As Rectangle
        Public Property SelectedColor As Color
        Public Property Spacing As Rectangle
        Public Property VertAlign As StringAlignment
    End Class

    Public Class CellLayouts
        Inherits List(Of CellLayout)

        Public Function GetFromName(ByVal name As String) As CellLayout
            Return Find(Function(layout) layout.Name = name)
        End Function
    End Class

    Public Class LineOption
        Public Property Color As Color
        Public Property Use As Boolean
        Public Property Width As Integer
    End Class

    Public Class GridColumn
        Public Property Title As String
        Public Property Tree As Boolean
        Public Property Width As Integer = 100
        Public Property LayoutName As String = "Default"

        Public Property AllowMove As Boolean
        Public Property AllowResize As Boolean
        Public Property ColumnDerivedFromDS As Boolean
        Public Property DataSourceColumn As Object
        Public Property DataSourceColumnType As Object
        Public Property Hide As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property SortEnable As Boolean
        Public Property [Type] As CellType
    End Class

    Public Class DateScaler
        Private ReadOnly mGantt As Gantt

        Friend Sub New(ByVal aGantt As Gantt)
            mGantt = aGantt
        End Sub

        Public Property StartTime As Date = Date.Today
        Public Property StopTime As Date = Date.Today.AddDays(30)

        Public Property FishEyeColor As Color
        Public Property FishEyeenabled As Boolean
        Public Property FishEyeMagnification As FishEyeMagnification
        Public Property LowerBound As Date
        Public Property MarkerTextColor As Color
        Public Property ResizeType As ResizingType
        Public Property ScaleMarkerColor As Color
        Public Property ShowWeekNumbers As Boolean
        Public Property SpanTextColor As Color
        Public Property StartOfWeek As DayOfWeek
        Public Property UpperBound As Date

        ' The chart's width: the Gantt's less its grid.
        Friend ReadOnly Property Width As Integer
            Get
                Return Math.Max(1, mGantt.Size.Width - mGantt.GridWidth)
            End Get
        End Property

        Public Sub TimeSpanSet(ByVal start As Date, ByVal [stop] As Date)
            StartTime = start
            StopTime = [stop]
        End Sub

        ' Maps a time linearly from StartTime..StopTime onto 0..Width.
        Public Function TimeToPixel(ByVal time As Date) As Integer
            Dim x As Double = (time - StartTime).Ticks / CDbl((StopTime - StartTime).Ticks) * Width
            Return CInt(Math.Max(-100000, Math.Min(100000, x)))
        End Function
    End Class

    Public Class TimeItemEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As TimeItem)
            TimeItem = item
        End Sub

        Public ReadOnly Property TimeItem As TimeItem
    End Class

    Public Class NodeEventArgs
        Inherits EventArgs

        Public Sub New(ByVal node As GridNode)
            GridNode = node
        End Sub

        Public ReadOnly Property GridNode As GridNode
    End Class

End Namespace
