' Runs against the site that tests/run starts; SITE_URL names it.
Public Class PageTests
    ReadOnly Site As String = Environment.GetEnvironmentVariable("SITE_URL")

    <Fact> Sub HomePageLinksToTheOtherPages()
        Dim page = New Net.WebClient().DownloadString(Site & "/")
        Assert.Contains("href=""opportunity_management.aspx""", page)
        Assert.Contains("href=""revokecache.aspx""", page)
    End Sub

    ''' <summary>
    ''' Fetches the form first because an ASP.NET postback must echo the page's __VIEWSTATE and
    ''' __EVENTVALIDATION values; Save.x and Save.y post the coordinates of a click on the Save
    ''' image button.
    ''' </summary>
    Function SaveEnterpriseStage3(revenue As String) As String
        Dim web As New Net.WebClient
        Dim form = web.DownloadString(Site & "/opportunity_management.aspx")
        Dim post As New Specialized.NameValueCollection From {{"Account", "Contoso"}, {"CustType", "Enterprise"}, {"SalesStage", "3"}, {"Revenue", revenue}, {"RevenueCurrencyCode", "USD"}, {"Save.x", "5"}, {"Save.y", "5"}}
        For Each field In {"__VIEWSTATE", "__EVENTVALIDATION"}
            ' If the hidden field is missing, the match fails and an empty value is posted.
            post(field) = Text.RegularExpressions.Regex.Match(form, "id=""" & field & """ value=""([^""]*)").Groups(1).Value
        Next
        ' UploadValues posts the collection form-encoded and returns the response page as bytes.
        Return Text.Encoding.UTF8.GetString(web.UploadValues(Site & "/opportunity_management.aspx", post))
    End Function

    <Fact> Sub SaveShowsTheRevenueBannerOnlyForALowEnterpriseRevenue()
        Dim blocked = SaveEnterpriseStage3("1000000")
        Assert.Contains("images/notice.gif", blocked)
        Assert.Contains("Opportunity revenue must be greater than $3,000,000 for Enterprise Customers.", blocked)
        Assert.Contains("<font color=#FF0000>Revenue</font>", blocked)
        ' Each call makes a new client and fetches a fresh form, so a passing revenue must show
        ' neither the notice image nor the red label.
        Dim passed = SaveEnterpriseStage3("5000000")
        Assert.DoesNotContain("images/notice.gif", passed)
        Assert.DoesNotContain("#FF0000", passed)
    End Sub

    <Fact> Sub RevokeCachePageReportsTheRevokedEngine()
        ' The engine name in the message is the one Opportunity passes to Runtime.
        Assert.Contains(">Assembly cache for vsa engine opportunity is successfully revoked.<", New Net.WebClient().DownloadString(Site & "/revokecache.aspx"))
    End Sub
End Class
