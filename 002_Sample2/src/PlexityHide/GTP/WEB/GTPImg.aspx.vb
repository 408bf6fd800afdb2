Option Strict On
Option Explicit On

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Web.UI
Imports System.ComponentModel

Namespace PlexityHide.GTP.WEB
	''' <summary>
	''' Summary description for GTPImg.
	''' </summary>
	Public Class GTPImg
		Inherits System.Web.UI.Page
		Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
			Dim FileName As String = Request.QueryString.Get("filename")
			Dim MS As MemoryStream = CType(Page.Cache.Get(FileName), MemoryStream)
			If Not MS Is Nothing Then
				Response.ContentType = "image/png"

				MS.WriteTo(Response.OutputStream)
				Exit Sub
			End If
			Dim img As System.Drawing.Image = Nothing
			If System.IO.File.Exists(FileName) AndAlso Path.GetFullPath(FileName).StartsWith(Path.GetTempPath(), StringComparison.Ordinal) Then
				img = System.Drawing.Image.FromFile(FileName)
				Try
					Response.ContentType = "image/png"
					Dim strm As New MemoryStream
					img.Save(strm, ImageFormat.Png)
					strm.WriteTo(Response.OutputStream)
					img.Dispose()
					System.IO.File.Delete(FileName)
				Catch ex As Exception
					img.Dispose()
				End Try
			End If


		End Sub

		Protected Overrides Sub OnInit(ByVal e As EventArgs)
			'
			' CODEGEN: This call is required by the ASP.NET Web Form Designer.
			'
			InitializeComponent()
			MyBase.OnInit(e)
		End Sub

		''' <summary>
		''' Required method for Designer support - do not modify
		''' the contents of this method with the code editor.
		''' </summary>
		Private Sub InitializeComponent()

		End Sub

	End Class
End Namespace
