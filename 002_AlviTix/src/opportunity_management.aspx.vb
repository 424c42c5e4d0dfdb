''' <summary>
''' Saves a sales opportunity from a web form and reports a validation error on its revenue.
''' Page_Init resets the labels and error banner on every request. When the Save image is clicked,
''' Save_ServerClick passes the account, customer type, revenue and sales stage strings to
''' Sales_Opportunity.Opportunity.OpportunitySave. It then reads the Revenue entry of that object's
''' OpportunityFields to decide whether to flag the revenue label and show the banner.
''' </summary>
Public Class opportunity_management
	Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

	'This call is required by the Web Form Designer.
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()

	End Sub

	Protected Sub Page_Init(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		InitializeComponent()

		retval = True
		errorstring = ""

		' Init runs before the click event, so a save that follows a failed one starts from a
		' cleared banner; the handler also resets both elements itself.
		Me.ErrorTagID.InnerHtml = ""

		Me.dtitle.InnerHtml = "Comments"
		Me.CCType.InnerHtml = "Account Level"
		Me.Revenuetag.InnerHtml = "Revenue"
		Me.Description.InnerHtml = " "
	End Sub

#End Region

	Private components As System.ComponentModel.IContainer

	'Page members
	Dim retval As Boolean
	Dim errorstring As String

	Protected WithEvents CCType As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents StateVal As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents RevenueCurrencyCode As System.Web.UI.HtmlControls.HtmlSelect
	Protected WithEvents CityVal As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents Description As System.Web.UI.HtmlControls.HtmlTextArea
	Protected WithEvents StreetVal As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents Account As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents CustType As System.Web.UI.HtmlControls.HtmlSelect
	Protected WithEvents Name As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents dtitle As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents ZipVal As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents SalesStage As System.Web.UI.HtmlControls.HtmlSelect
	Protected WithEvents Revenue As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents Save As System.Web.UI.HtmlControls.HtmlInputImage
	Protected WithEvents ErrorTagID As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents Revenuetag As System.Web.UI.HtmlControls.HtmlGenericControl


	Protected Sub Save_ServerClick(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Save.ServerClick
		errorstring = ""
		Dim oppty As New Sales_Opportunity.Opportunity
		oppty.OpportunitySave(Me.Account.Value, Me.CustType.Value, Me.Revenue.Value, Me.SalesStage.Value)
		' An empty ErrorMsg on the Revenue entry of OpportunityFields counts as success; messages
		' on other fields are not read here.
		If (oppty.OpportunityFields("Revenue").ErrorMsg = "") Then
			Me.Revenuetag.InnerHtml = "Revenue"
			Me.ErrorTagID.InnerHtml = ""
		Else
			' On error the Revenue label turns red and italic, and the message is wrapped in a
			' centered table between two notice images so it shows above the form.
			Me.Revenuetag.InnerHtml = "&nbsp;&nbsp;<i><font color=#FF0000>Revenue</font></i>"
			errorstring = oppty.OpportunityFields("Revenue").ErrorMsg & " "
			Me.ErrorTagID.InnerHtml = "<table align=center border=0 cellspacing=0 cellpadding=0><tr><td width=30 align=center><img src=images/notice.gif></td><td width=400 align=center><i><b><font size=2 face=arial color=#FF0000>" & errorstring & "</font></b></i></td><td width=30 align=center><img src=images/notice.gif></td></tr></table><br>"
		End If

		oppty = Nothing
	End Sub
End Class
