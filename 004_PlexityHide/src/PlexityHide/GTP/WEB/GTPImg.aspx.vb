Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports PlexityHide.GTP
Imports PlexityHide.GTP.WEB
Imports System.IO
Imports System.Drawing.Imaging

Namespace PlexityHide.GTP.WEB
    Public Class GTPImg

        Inherits System.Web.UI.Page

        ''' <summary>
        ''' Serves a PNG image chosen by the "filename" query value, taken first from the page cache
        ''' and otherwise read once from a file on disk.
        ''' </summary>
        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim FileString As String = Request.QueryString.Get("filename")

            ' The query value is also the cache key, so a missing parameter or an uncached name
            ' yields Nothing and falls through to the file branch.
            Dim MS As MemoryStream = Me.Page.Cache.Get(FileString)

            If Not MS Is Nothing Then
                Response.ContentType = "image/png"
                ' WriteTo copies the whole buffer whatever its current position, and the cache
                ' entry is left in place, so repeated requests get the same bytes.
                MS.WriteTo(Response.OutputStream)
            Else
                Dim NewImage As Image = Nothing
                ' Reads only an existing file whose full path begins with the system temp
                ' directory, compared case-sensitively; any other name ends with an empty
                ' response.
                If File.Exists(FileString) AndAlso Path.GetFullPath(FileString).StartsWith(Path.GetTempPath(), StringComparison.Ordinal) Then
                    NewImage = Image.FromFile(FileString)

                    Try
                        Response.ContentType = "image/png"
                        Dim tmpStream As New MemoryStream
                        ' The image goes through a seekable MemoryStream first because the GDI+
                        ' PNG encoder cannot write straight to the non-seekable response stream.
                        NewImage.Save(tmpStream, ImageFormat.Png)

                        tmpStream.WriteTo(Response.OutputStream)

                        ' Image.FromFile keeps the file locked until the image is disposed, so
                        ' disposing must come before File.Delete or the delete fails.
                        NewImage.Dispose()
                        File.Delete(FileString)
                    Catch e1 As System.Exception
                        ' On failure the image is released but the file stays on disk.
                        NewImage.Dispose()
                    End Try
                End If
            End If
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

        End Sub

    End Class

End Namespace
