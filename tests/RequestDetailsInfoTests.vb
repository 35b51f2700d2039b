''' <summary>
''' Tests the page over HTTP against the site that SiteFixture starts, checking the output against
''' Requests.xml, which the constructor reads straight from the source tree. Open fetches the page
''' as a first visit. PostBack copies the hidden fields out of a page and posts them with chosen
''' fields, so each post must start from the page returned before it. Pick is the usual post: it
''' selects a request in the list and asserts the answer was OK. The paging test takes the first
''' twelve ChequeRange rows to belong to one stop payment.
''' </summary>
Public Class RequestDetailsInfoTests
    Implements IClassFixture(Of SiteFixture)

    Private ReadOnly site As SiteFixture
    Private ReadOnly requests As New DataSet()

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
        requests.ReadXml(Path.Combine(site.Root, "src", "App_Data", "Requests.xml"))
    End Sub

    Private Function Open() As String
        Return site.Client.GetStringAsync("RequestDetailsInfo.aspx").Result
    End Function

    ' Posts the page's form back as a browser would, with the given fields set: name, value, ...
    Private Function PostBack(ByVal page As String, ByVal ParamArray fields As String()) As HttpResponseMessage
        Dim form As New Dictionary(Of String, String)
        ' Only hidden inputs written with their attributes in the order type, name, id, value are
        ' copied. These carry the view state, so the server can restore the list and the grid as
        ' they were on that page.
        For Each hidden As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = hidden.Groups(2).Value
        Next
        ' Given fields are written after the hidden ones, so they win on a clash, as __EVENTTARGET
        ' does.
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Return site.Client.PostAsync("RequestDetailsInfo.aspx", New FormUrlEncodedContent(form)).Result
    End Function

    Private Function Pick(ByVal page As String, ByVal requestId As String) As String
        ' __EVENTTARGET names the list as the control that posted. Its new value selects the
        ' request, which raises the list's SelectedIndexChanged on the server.
        Dim response As HttpResponseMessage = PostBack(page, "__EVENTTARGET", "uxdpRequestId", "uxdpRequestId", requestId)
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub FirstVisitListsTheRequestsAndShowsTheFirst()
        Dim page As String = Open()
        Dim ids As New List(Of String)
        For Each row As DataRow In requests.Tables("Request").Rows
            ids.Add(CStr(row("RequestId")))
        Next
        Dim options As New List(Of String)
        ' Option values in page order must equal the RequestIds in file order, which shows one
        ' item per Request row.
        For Each item As Match In Regex.Matches(page, "<option[^>]*value=""([^""]*)""")
            options.Add(item.Groups(1).Value)
        Next
        Assert.Equal(ids, options)
        Assert.Contains("<option selected=""selected"" value=""" & ids(0) & """>", page)
        Assert.Contains("Account Number:</td><td>" & CStr(requests.Tables("Request").Rows(0)("AccountNumber")) & "</td>", page)
    End Sub

    ''' <summary>
    ''' Picks every request in turn, each post back from the page before, and checks that the
    ''' view for its type shows all its values and that only a loan or a statement shows its panel.
    ''' </summary>
    <Fact>
    Public Sub PickingARequestShowsTheViewForItsType()
        ' Each type maps to a pattern found only in its own view. A MultiView renders only its
        ' active view, so a pattern should match exactly when the row has that type. The cheque
        ' pattern needs a character other than '<' after the cell, so an empty account number
        ' fails it.
        Dim marks As New Dictionary(Of String, String) From {
            {"Cheque Request", "Account Number:</td><td>[^<]"}, {"Stop Payment", "id=""uxlblchequenumber"">"},
            {"Fund Transfer", "id=""uxlblpaymentmode"">"}, {"Loan Application", "id=""uxloanAmount"">"},
            {"Account Statement", "id=""uxStatementfromdate"">"}, {"LC Amendment", "id=""uclblLCNo"">"},
            {"Inter Bank", "id=""uxInteBank"">"}, {"Intra Bank", "id=""uxIntraBenefi"">"},
            {"Wire Transfer", "id=""uxwlblIBAN"">"}}
        Dim page As String = Open()
        For Each row As DataRow In requests.Tables("Request").Rows
            ' Each pick posts from the page the previous pick returned, so view state carries over
            ' as it would in a browser.
            page = Pick(page, CStr(row("RequestId")))
            Dim type As String = CStr(row("RequestType"))
            For Each mark As KeyValuePair(Of String, String) In marks
                ' Comparing two booleans checks both that the row's own pattern is present and
                ' that every other type's pattern is absent.
                Assert.Equal(mark.Key = type, Regex.IsMatch(page, mark.Value))
            Next
            For Each column As DataColumn In requests.Tables("Request").Columns
                ' Null columns and RequestType are skipped, because the type chooses the view but
                ' is not written itself. Every other value must appear somewhere in the page.
                If Not row.IsNull(column) AndAlso column.ColumnName <> "RequestType" Then
                    Assert.Contains(CStr(row(column)), page)
                End If
            Next
            ' A control with Visible set to False renders nothing, so its id is present only for
            ' the matching type.
            Assert.Equal(type = "Loan Application", page.Contains("id=""uxPanelLoanApplication"""))
            Assert.Equal(type = "Account Statement", page.Contains("id=""uxPanelAccountStatement"""))
        Next
    End Sub

    <Fact>
    Public Sub StopPaymentRangesPageByFiveAndStartAgainOnPageOne()
        Dim ranges As DataRowCollection = requests.Tables("ChequeRange").Rows
        Dim stopId As String = CStr(ranges(0)("RequestId"))
        ' The first ChequeRange row's RequestId is taken as the stop payment to page through.
        Dim page As String = Pick(Open(), stopId)
        ' With five ranges a page, page one holds rows 0 to 4 and not row 5.
        Assert.Contains(">" & CStr(ranges(4)("ChequeNumber")) & "<", page)
        Assert.DoesNotContain(">" & CStr(ranges(5)("ChequeNumber")) & "<", page)
        ' Page$3 asks for the third page, index 2, which covers rows 10 to 14. Keeping
        ' uxdpRequestId at the same id raises no selection change, so only paging happens.
        page = PostBack(page, "__EVENTTARGET", "grdRangeCheckBook", "__EVENTARGUMENT", "Page$3", "uxdpRequestId", stopId).Content.ReadAsStringAsync().Result
        ' Two uxRemarkRange ids mean the third page holds only rows 10 and 11, so this request has
        ' twelve ranges.
        Assert.Equal(2, Regex.Matches(page, "uxRemarkRange""").Count)
        Assert.Contains(">" & CStr(ranges(10)("ChequeNumber")) & "<", page)
        Assert.Contains(">" & CStr(ranges(11)("ChequeNumber")) & "<", page)
        ' Picking the first request and then the stop payment again runs ShowRequest, which puts
        ' the grid back on page one, so row 0 shows.
        page = Pick(Pick(page, CStr(requests.Tables("Request").Rows(0)("RequestId"))), stopId)
        Assert.Contains(">" & CStr(ranges(0)("ChequeNumber")) & "<", page)
    End Sub

    <Fact>
    Public Sub PostedMarkupIsRefused()
        ' ASP.NET request validation refuses a posted value that looks like markup before any page
        ' code runs, and answers with a 500 and this message.
        Dim response As HttpResponseMessage = PostBack(Open(), "uxdpRequestId", "<b>1001</b>")
        Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode)
        Assert.Contains("potentially dangerous Request.Form value", response.Content.ReadAsStringAsync().Result)
    End Sub
End Class
