''' <summary>
''' Hooks the ASP.NET application start and end, session start and end, and the start and end of
''' each request, but every handler body is empty, so no behavior is added beyond the base
''' HttpApplication.
''' </summary>
Public Class [Global]
	Inherits System.Web.HttpApplication

	Public Sub Application_Start(ByVal Sender As Object, ByVal e As System.EventArgs)

	End Sub

	Public Sub Session_Start(ByVal Sender As Object, ByVal e As System.EventArgs)

	End Sub

	Public Sub Application_BeginRequest(ByVal Sender As Object, ByVal e As System.EventArgs)

	End Sub

	Public Sub Application_EndRequest(ByVal Sender As Object, ByVal e As System.EventArgs)

	End Sub

	Public Sub Session_End(ByVal Sender As Object, ByVal e As System.EventArgs)

	End Sub

	Public Sub Application_End(ByVal Sender As Object, ByVal e As System.EventArgs)

	End Sub

End Class
