Namespace Global.Sales_Opportunity

    ''' <summary>
    ''' The site's host object for one opportunity. Each save runs the opportunity customization,
    ''' whose CheckOpportunityEvent handler approves the sale or sets a field's ErrorMsg.
    ''' </summary>
    Public Class Opportunity
        Implements Microsoft.Vsa.IVsaSite

        ''' <summary>
        ''' Raised once per save, between engine startup and shutdown, so the handlers the
        ''' customization attached during Startup run synchronously against the values just stored.
        ''' </summary>
        Public Event CheckOpportunityEvent(ByVal sender As Object, ByVal e As System.EventArgs)

        Public Account As String
        Public CustomerType As String
        Public CustomerRevenue As Double
        Public SalesStage As Integer
        ''' <summary>
        ''' Holds the four field names set up in New, each starting with an empty ErrorMsg; a lookup
        ''' with any other key throws KeyNotFoundException.
        ''' </summary>
        Public ReadOnly OpportunityFields As New Dictionary(Of String, OpportunityField)
        Private m_Approved As Boolean

        Public Sub New()
            For Each field In {"Account", "CustomerType", "Revenue", "SalesStage"}
                OpportunityFields(field) = New OpportunityField
            Next
        End Sub

        ''' <summary>Stores the posted values and returns whether the customization approved the sale.</summary>
        Public Function OpportunitySave(ByVal account As String, ByVal customerType As String, ByVal revenue As String, ByVal salesStage As String) As Boolean
            Me.Account = account
            Me.CustomerType = customerType
            ' Val reads the leading number and stops at the first character it cannot use, so
            ' "2999999" gives 2999999, "3,000,000" gives 3 and "abc" gives 0, without an
            ' exception.
            CustomerRevenue = Val(revenue)
            Me.SalesStage = CInt(Val(salesStage))
            Dim engine As New Microsoft.Vsa.Hosting.Runtime("opportunity", "Fabrikam://AlviTix/Sales_Opportunity_Customization")
            ' RelativeSearchPath can be Nothing, and the If turns that into an empty segment,
            ' which Path.Combine skips, so the DLL is then looked for directly under the
            ' application base.
            engine.Startup(Me, System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, If(System.AppDomain.CurrentDomain.RelativeSearchPath, ""), "OpportunityCustomization.dll"))
            RaiseEvent CheckOpportunityEvent(Me, System.EventArgs.Empty)
            engine.Shutdown()
            ' m_Approved is not reset before the event, so the result is whatever the last
            ' ApproveSales call set, on this save or an earlier one.
            Return m_Approved
        End Function

        Public Sub ApproveSales(ByVal approve As Boolean)
            m_Approved = approve
        End Sub

        Public Function GetEventSourceInstance(ByVal itemName As String, ByVal eventSourceName As String) As Object Implements Microsoft.Vsa.IVsaSite.GetEventSourceInstance
            ' The customization asks for its host through this pair of names; any other pair gets
            ' Nothing.
            If itemName = "OpportunityCustomization" And eventSourceName = "HostObject" Then Return Me
            Return Nothing
        End Function
    End Class

    Public Class OpportunityField
        Public ErrorMsg As String = ""
    End Class

End Namespace
