Option Explicit On 
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Web
Imports System.Web.SessionState

Namespace Sample2
	''' <summary>
	''' Summary description for Global.
	''' </summary>
	Public Class [Global]
		Inherits System.Web.HttpApplication
		Public Sub New()
			MyBase.New()

			'This call is required by the Web Form Designer.
			InitializeComponent()
		End Sub

#Region " Component Designer generated code "

		'Required by the Web Form Designer
		Private components As System.ComponentModel.IContainer = Nothing

		' NOTE: The following procedure is required by the Component Designer
		' It can be modified using the Component Designer.  Do not modify it
		' using the code editor.
		Private Sub InitializeComponent()
			components = New System.ComponentModel.Container()
		End Sub

#End Region

#Region "Web  Form Code"
		Protected Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Application_EndRequest(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

		Protected Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)

		End Sub

#End Region

	End Class
End Namespace
