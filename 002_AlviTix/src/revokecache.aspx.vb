Public Class revokecache
	Inherits System.Web.UI.Page
	Protected WithEvents Info As System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "

	'This call is required by the Web Form Designer.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

	End Sub
	Protected Sub Page_Init(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		InitializeComponent()
	End Sub

#End Region

	Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' This code removes the entire assembly from the cache
		Dim runtime As Microsoft.Vsa.Hosting.Runtime
		' The engine name and moniker must match the ones the scripts were cached under, or a
		' different cache is revoked.
		runtime = New Microsoft.Vsa.Hosting.Runtime("opportunity", "Fabrikam://AlviTix/Sales_Opportunity_Customization")
		runtime.RevokeCache()
		' This is set only after RevokeCache returns, so a failure leaves no message.
		Info.Text = "Assembly cache for vsa engine opportunity is successfully revoked."
	End Sub

End Class
