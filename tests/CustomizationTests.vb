''' <summary>
''' Checks the opportunity customization in two ways: through Opportunity saves and by driving its
''' _Startup class directly. The save tests check the Enterprise revenue limit, that a passing save
''' clears the Revenue error, and that saves still work after the shared cache entry is revoked. The
''' _Startup tests check host attachment, the parent window and title, and StopDebugging.
''' </summary>
Public Class CustomizationTests
    Const Blocked = "Opportunity revenue must be greater than $3,000,000 for Enterprise Customers."

    <Fact> Sub RevenueRuleBlocksSmallEnterpriseDealsAndAPassingSaveClearsTheBlock()
        Dim o As New Sales_Opportunity.Opportunity
        ' 3000000 passes while 2999999 is blocked, so the limit sits exactly at 3000000; a lower
        ' stage or a non-Enterprise customer also passes. The same object is reused so that each
        ' passing save follows a blocked one.
        For Each passing In {({"Enterprise", "3000000", "3"}), ({"Enterprise", "1000000", "2"}), ({"Small Business", "1000000", "3"})}
            Assert.False(o.OpportunitySave("Contoso", "Enterprise", "2999999", "3"))
            Assert.Equal(Blocked, o.OpportunityFields("Revenue").ErrorMsg)
            Assert.True(o.OpportunitySave("Contoso", passing(0), passing(1), passing(2)))
            Assert.Equal("", o.OpportunityFields("Revenue").ErrorMsg)
        Next
    End Sub

    <Fact> Sub SavesWorkAfterTheCacheIsRevoked()
        Dim o As New Sales_Opportunity.Opportunity
        o.OpportunitySave("Contoso", "Enterprise", "5000000", "3")
        ' A new Runtime with the same engine name and moniker shares the cache key, so this drops
        ' the entry the save above used and the next save reads the DLL again.
        Call New Microsoft.Vsa.Hosting.Runtime("opportunity", "Fabrikam://AlviTix/Sales_Opportunity_Customization").RevokeCache()
        Assert.False(o.OpportunitySave("Contoso", "Enterprise", "1000000", "3"))
        Assert.Equal(Blocked, o.OpportunityFields("Revenue").ErrorMsg)
    End Sub

    Class NoSource
        Implements Microsoft.Vsa.IVsaSite
        Function GetEventSourceInstance(itemName As String, eventSourceName As String) As Object Implements Microsoft.Vsa.IVsaSite.GetEventSourceInstance
            Return Nothing
        End Function
    End Class

    <Fact> Sub StartupAttachesOnlyAHandedOverHostAndShutdownDetachesIt()
        Dim s As New _Startup
        s.SetSite(New NoSource)
        s.Startup()
        Assert.Null(s.m_OpportunityCustomization.HostObject)
        Dim host As New Sales_Opportunity.Opportunity
        s.SetSite(host)
        s.Startup()
        ' Held before Shutdown so that the Null check runs on the same instance that had the host.
        Dim customization = s.m_OpportunityCustomization
        Assert.Same(host, customization.HostObject)
        s.Shutdown()
        Assert.Null(customization.HostObject)
    End Sub

    <Fact> Sub ParentWindowAndTitleReachTheVisualBasicHost()
        Dim s As New _Startup
        Assert.Null(s.GetParentWindow())
        s.SetHandle(42)
        Assert.Equal(New IntPtr(42), s.GetParentWindow().Handle)
        s.SetTitle("Opportunity")
        s.PushVBHostIntoLibrary()
        Assert.Equal("Opportunity", Microsoft.VisualBasic.CompilerServices.HostServices.VBHost.GetWindowTitle())
    End Sub

    <Fact> Sub StopDebuggingEndsTheCallingThread()
        Dim reached = False
        ' Runs on its own thread because StopDebugging ends the calling thread; reached stays
        ' False only if the line after the call never runs.
        Dim t As New Threading.Thread(Sub()
                                          StopDebugging()
                                          reached = True
                                      End Sub)
        t.Start()
        t.Join()
        Assert.False(reached)
    End Sub
End Class
