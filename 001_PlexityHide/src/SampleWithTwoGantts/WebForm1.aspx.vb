Imports PlexityHide.GTP.WEB
Imports PlexityHide.GTP


Namespace SampleWithTwoGantts
''' <summary>
''' Page that shows two Gantt controls filled with the same rows, differing in styling and in the
''' UseColumnWidths setting.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' WithEvents is what lets the Handles clause below attach to Gantt_ASP1; Gantt_ASP2 is
    ''' declared without it, so it gets no area-attribute handler.
    ''' </summary>
    Protected WithEvents Gantt_ASP1 As PlexityHide.GTP.WEB.Gantt_ASP
    Protected Gantt_ASP2 As PlexityHide.GTP.WEB.Gantt_ASP

    ''' <summary>
    ''' Adds two root rows per call; only the second row gets a time item.
    ''' </summary>
    Private Sub AddRow(ByVal ga As Gantt_ASP)
        Dim agn As GridNode = ga.Gantt.Grid.GridStructure.RootNodes.AddNode
        agn.GetCell(0).Content.Value = "<span title=""Im a cell"">Hello</span>"
        agn = ga.Gantt.Grid.GridStructure.RootNodes.AddNode
        agn.GetCell(0).Content.Value = "<span title=""VeryVeryLongtextthatmightgiveproblems"">VeryVeryLongtextthatmightgiveproblems xxxx</span>"
        ' The time item goes on layer 0 of the second row. It starts 5 days after the date
        ' scaler's start and stops 5 days later.
        Dim titm As TimeItem = GanttRow.FromGridNode(agn).Layers(0).AddNewTimeItem
        titm.Start = ga.Gantt.DateScaler.StartTime.AddDays(5)
        titm.Stop = titm.Start.AddDays(5)
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Gantt_ASP1.Gantt.PyjamasColor = System.Drawing.Color.AliceBlue
        Gantt_ASP1.Gantt.PyjamasGradientColor = System.Drawing.Color.AliceBlue
        Gantt_ASP1.Gantt.BackColor = System.Drawing.Color.Honeydew
        Gantt_ASP1.Gantt.DrawPyjamas = True

        Gantt_ASP1.UseColumnWidths = False
        Gantt_ASP2.UseColumnWidths = True

        ' Clearing first makes the four AddRow calls yield exactly eight root rows per Gantt on
        ' each load.
        Gantt_ASP1.Gantt.Grid.RootNodes.Clear()
        Gantt_ASP2.Gantt.Grid.RootNodes.Clear()
        AddRow(Gantt_ASP1)
        AddRow(Gantt_ASP1)
        AddRow(Gantt_ASP1)
        AddRow(Gantt_ASP1)

        AddRow(Gantt_ASP2)
        AddRow(Gantt_ASP2)
        AddRow(Gantt_ASP2)
        AddRow(Gantt_ASP2)
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

#End Region

    ''' <summary>
    ''' Time items and extra rows overwrite e.Result. Any other area prepends a status-bar handler
    ''' and keeps whatever e.Result already held.
    ''' </summary>
    Private Sub Gantt_ASP1_OnAreaAttributes(ByVal aGantt As Gantt_ASP, ByVal e As AreaAttributeEventArgs) Handles Gantt_ASP1.OnAreaAttributes
		If e.AreaKind = AreaKind.TimeItem Then
			e.Result = " Title=""You are now over a time item"" onMouseOver=""self.status='Hey man, your are over a time item';return true"" "
		Else
			If e.AreaKind = AreaKind.ExtraRow Then
				e.Result = " Title=""Click this one if you are happy"" onMouseOver=""self.status='YOU ARE NOW ON THE ROW, and not over a time item';return true"" "
			Else
				' Cellarea eller grid....
				e.Result = " onMouseOver=""self.status='---';return true"" " & e.Result
			End If
		End If
	End Sub

End Class
End Namespace
