' Handles the host opportunity's check event. Each check first approves the sale, then past stage
' 2 withdraws approval with a revenue error for Enterprise customers under 3,000,000.
Imports System.Windows.Forms
Imports System


Public Class OpportunityCustomization

    Public WithEvents HostObject As Sales_Opportunity.Opportunity

    Private Sub HostObject_CheckOpportunityEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles HostObject.CheckOpportunityEvent
        With HostObject

            ' Approval and the empty message are reset on every check, so a failure from an
            ' earlier check does not linger once the data is corrected.
            .ApproveSales(True)

            .OpportunityFields("Revenue").ErrorMsg = ""

            If .SalesStage > 2 Then
                If .CustomerRevenue < 3000000 And .CustomerType = "Enterprise" Then
                    .OpportunityFields("Revenue").ErrorMsg = "Opportunity revenue must be greater than $3,000,000 for Enterprise Customers."
                    .ApproveSales(False)
                End If
            End If

        End With

    End Sub

End Class
