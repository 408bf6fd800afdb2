Namespace PlexityHide.GTP.WEB
Public Class GTPImg
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As String
        Dim ms As System.IO.MemoryStream
        s = Request.QueryString.Get("filename")
        ms = CType(Page.Cache.Get(s), System.IO.MemoryStream)
        If ms IsNot Nothing Then
            Response.ContentType = "image/png"
            ms.WriteTo(Response.OutputStream)
        Else
            Dim img As System.Drawing.Image

            img = Nothing
            If System.IO.File.Exists(s) AndAlso System.IO.Path.GetFullPath(s).StartsWith(System.IO.Path.GetTempPath(), StringComparison.Ordinal) Then
                img = System.Drawing.Image.FromFile(s)
                Try
                    Response.ContentType = "image/png"
                    ms = New System.IO.MemoryStream
                    img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    ms.WriteTo(Response.OutputStream)
                    img.Dispose()
                    System.IO.File.Delete(s)
                Catch ex As Exception
                    img.Dispose()
                End Try
            End If
        End If
    End Sub
End Class
End Namespace
