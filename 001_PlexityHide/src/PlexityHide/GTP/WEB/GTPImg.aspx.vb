Option Explicit On 

Imports System.Web.UI.WebControls
Imports System.IO

Namespace PlexityHide.GTP.WEB

Public Class GTPImg
	Inherits System.Web.UI.Page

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


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The filename value does two jobs: it is the key looked up in the page cache, and when
        ' nothing is cached under it, it is used as a file path.
        Dim sFile As String = Request.QueryString.Get("filename")

        Dim ms As System.IO.MemoryStream = CType(Me.Page.Cache.Get(sFile), System.IO.MemoryStream)
        If ms Is Nothing Then
            Dim img As System.Drawing.Image = Nothing
            ' The file is read only if it exists and its full path begins with the temp folder
            ' path, compared case-sensitively; any other name writes nothing.
            If System.IO.File.Exists(sFile) AndAlso Path.GetFullPath(sFile).StartsWith(Path.GetTempPath(), StringComparison.Ordinal) Then
                img = System.Drawing.Image.FromFile(sFile)
                Try
                    Response.ContentType = "image/png"
                    Dim sin As New System.IO.MemoryStream
                    ' The image is re-encoded as PNG whatever its format on disk, so the content
                    ' type set above always matches.
                    img.Save(sin, System.Drawing.Imaging.ImageFormat.Png)
                    sin.WriteTo(Response.OutputStream)

                    ' Image.FromFile keeps the file locked until the image is disposed, so
                    ' disposal must come before the delete; once served, the temp file is gone.
                    img.Dispose()
                    File.Delete(sFile)
                Catch ex As Exception
                    ' If encoding or writing fails, the image is still released, but the file
                    ' stays on disk and the exception is not rethrown.
                    img.Dispose()
                End Try
            End If
        Else
            Response.ContentType = "image/png"
            ' WriteTo copies the whole buffer whatever the stream's position, and the entry stays
            ' cached, so the same key can be served again.
            ms.WriteTo(Response.OutputStream)
        End If
    End Sub
End Class

End Namespace
