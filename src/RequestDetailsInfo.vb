''' <summary>
''' The code-behind of RequestDetailsInfo.aspx. It lists the customer's requests from
''' App_Data/Requests.xml in uxdpRequestId and shows the selected one in the view for its type.
''' </summary>
Partial Public Class RequestDetailsInfo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The RequestType of each view of uxRequestMV, at that view's ActiveViewIndex.
    ''' </summary>
    Private Shared ReadOnly RequestTypes As String() = { _
        "Cheque Request", "Stop Payment", "Fund Transfer", "Loan Application", "Account Statement", _
        "LC Amendment", "Inter Bank", "Intra Bank", "Wire Transfer"}

    ''' <summary>
    ''' On the first request only, the list is bound to the Request rows. Binding selects the list's
    ''' first item, so ShowRequest shows the first request. Post backs are left to the event
    ''' handlers below.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim requests As DataSet = ReadRequests()
            uxdpRequestId.DataSource = requests.Tables("Request")
            uxdpRequestId.DataTextField = "RequestId"
            uxdpRequestId.DataValueField = "RequestId"
            uxdpRequestId.DataBind()
            ShowRequest(requests)
        End If
    End Sub

    ''' <summary>
    ''' The file is read again on each post back because the DataSet lives only for one request.
    ''' </summary>
    Protected Sub uxdpRequestId_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uxdpRequestId.SelectedIndexChanged
        ShowRequest(ReadRequests())
    End Sub

    ''' <summary>
    ''' The grid is bound to an array and not to a data source control, so it cannot page itself.
    ''' The new index must be set and the rows bound again, or the grid stays on its old page.
    ''' </summary>
    Protected Sub grdRangeCheckBook_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles grdRangeCheckBook.PageIndexChanging
        grdRangeCheckBook.PageIndex = e.NewPageIndex
        BindRanges(ReadRequests())
    End Sub

    ''' <summary>
    ''' Table Request holds one row a request, table ChequeRange the stop payment ranges.
    ''' </summary>
    Private Function ReadRequests() As DataSet
        Dim requests As New DataSet()
        requests.ReadXml(Server.MapPath("~/App_Data/Requests.xml"))
        Return requests
    End Function

    ' The rows of the table whose RequestId is the selected one, in file order.
    Private Function SelectedRows(ByVal requests As DataSet, ByVal tableName As String) As DataRowView()
        ' The view is sorted on RequestId so that FindRows can search that key for the list's
        ' selected value. When nothing matches, the result is an empty array.
        Return New DataView(requests.Tables(tableName), "", "RequestId", DataViewRowState.CurrentRows).FindRows(uxdpRequestId.SelectedValue)
    End Function

    Private Sub BindRanges(ByVal requests As DataSet)
        Dim ranges As DataRowView() = SelectedRows(requests, "ChequeRange")
        grdRangeCheckBook.DataSource = ranges
        grdRangeCheckBook.DataBind()
        ' An empty array hides the grid, so a stop payment without ranges shows no empty table.
        grdRangeCheckBook.Visible = ranges.Length > 0
    End Sub

    Private Shared Function Value(ByVal request As DataRowView, ByVal column As String) As String
        ' Convert.ToString turns DBNull into an empty string, so a null column shows as blank
        ' text.
        Return Convert.ToString(request(column), CultureInfo.CurrentCulture)
    End Function

    ' Sets the text of each control from the column that follows it: control, column, control, ...
    Private Shared Sub Fill(ByVal request As DataRowView, ByVal ParamArray pairs As Object())
        ' pairs must have an even length. Each even item is a control implementing ITextControl,
        ' and each odd item is a column name. For example, (uxlblamount, "Amount") sets
        ' uxlblamount.Text to that row's Amount.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            CType(pairs(i), ITextControl).Text = Value(request, CStr(pairs(i + 1)))
        Next
    End Sub

    Private Sub ShowRequest(ByVal requests As DataSet)
        ' The first row whose RequestId equals the selected value is the one shown.
        Dim request As DataRowView = SelectedRows(requests, "Request")(0)
        ' The type's position in RequestTypes is the view index, so "Loan Application" gives 3. A
        ' type not in the array gives -1, which shows no view, and none of the cases below runs.
        Dim viewIndex As Integer = Array.IndexOf(RequestTypes, Value(request, "RequestType"))
        uxRequestMV.ActiveViewIndex = viewIndex
        ' Only the loan (3) and statement (4) requests show their panel. Every other index, -1
        ' included, hides both panels.
        uxPanelLoanApplication.Visible = viewIndex = 3
        uxPanelAccountStatement.Visible = viewIndex = 4
        Select Case viewIndex
            ' Each value goes through Server.HtmlEncode because it is joined into raw markup, so
            ' characters such as < or & show as text.
            Case 0
                ' The view closes the cell, row and table that this opens.
                uxRequestDetails.Text = "<table width=""100%""><tr><td style=""text-align: left; width: 200px"">Account Number:</td><td>" & _
                    Server.HtmlEncode(Value(request, "AccountNumber")) & _
                    "</td><td style=""text-align: left;"">Request Status:</td><td>" & Server.HtmlEncode(Value(request, "Status")) & _
                    "</td><td style=""text-align: left;"">Employee Comment:</td><td>" & Server.HtmlEncode(Value(request, "Remarks"))
            Case 1
                Fill(request, _
                    uxlblAccountNumber, "AccountNumber", uxlblchequenumber, "ChequeNumber", _
                    uxchequebooknumber, "ChequeBookNumber", uxchequedate, "ChequeDate", _
                    uxlblchequeissuedto, "ChequeIssuedTo", uxchequeamount, "ChequeAmount", _
                    uxlblPaymentRequestStatus, "Status", uxlblspRemarkByBankOfficer, "Remarks")
                ' The grid starts on page one whenever a stop payment is shown. Without this, a
                ' page index left from paging another request's ranges would carry over.
                grdRangeCheckBook.PageIndex = 0
                BindRanges(requests)
            Case 2
                Fill(request, _
                    uxlblcreditAccountName, "CreditAccountName", uxlbldeposittAccountName, "DepositAccountName", _
                    uxlblpaymentmode, "PaymentMode", uxlblamount, "Amount", uxlblfrequency, "Frequency", _
                    uxlblpaymentschedule, "PaymentSchedule", uxlblNoofpayment, "NoOfPayments", _
                    uxlblstartdate, "StartDate", uxlblfundrequeststatus, "Status")
            Case 3
                Fill(request, _
                    uxlblLoanType, "LoanType", uxloanAmount, "LoanAmount", uxperiodinmonth, "PeriodInMonth", _
                    uxexpiryDate, "ExpiryDate", uxrequeststatus, "Status", uxlbllaRemarkByBankOfficer, "Remarks")
            ' Account number, dates, status and remarks are each written to two sets of controls,
            ' and the second set also gets the customer name.
            Case 4
                Fill(request, _
                    uxlblAccountstatementNumber, "AccountNumber", uxStatementfromdate, "FromDate", _
                    uxStatementtodate, "ToDate", uxlblAccountrequesttstatus, "Status", uxlblasRemarkByBankOfficer, "Remarks", _
                    uxAccountNumber, "AccountNumber", uxCustomerAccountStatement, "CustomerName", uxFromDate, "FromDate", _
                    uxTodate, "ToDate", uxStatusAccountStatement, "Status", uxRemarkByBankOfficer, "Remarks")
            Case 5
                Fill(request, _
                    uxlblAccNo, "AccountNumber", uclblLCNo, "LCNumber", uxlblAmendmentDate, "AmendmentDate", _
                    uxlblrequeststatus, "Status", uxlblLCRemark, "Remarks")
            Case 6
                Fill(request, _
                    uxInteAccNo, "AccountNumber", uxInteCurrency, "Currency", uxInteBank, "Bank", uxInteBranch, "Branch", _
                    uxInteBenefiNo, "BeneficiaryAccountNo", uxInteAmount, "Amount", uxInteIsProcessed, "IsProcessed", _
                    uxInteRequestStatus, "Status", uxInteRemarks, "Remarks")
            Case 7
                Fill(request, _
                    uxintraAccNo, "AccountNumber", uxIntraCurrency, "Currency", uxintraBenifiNo, "BeneficiaryAccountNo", _
                    uxIntraBenefi, "BeneficiaryName", uxintraAmount, "Amount", uxIntraIsprocessed, "IsProcessed", _
                    uxintrareqstatus, "Status", uxintraremarks, "Remarks")
            Case 8
                Fill(request, _
                    uxwlblAccountNo, "AccountNumber", uxwlblRemittersName, "RemittersName", _
                    uxwlblAmountofTransfer, "AmountOfTransfer", uxwlblTransferAmount, "TransferAmount", _
                    uxwlblCurrency, "Currency", uxwlblIntermediaryBank, "IntermediaryBank", _
                    uxwlblSwiftCode, "SwiftCodes", uxwlblBenifiaryatIntermediary, "BeneficiarysBank", _
                    uxwlblBeneficiaryName, "BeneficiaryName", uxwlblBeneficiarysBank, "BeneficiarysBankName", _
                    uxwlblBeneficiaryAccNo, "BeneficiaryAccNo", uxwlblswiftmadotory, "SwiftCode", _
                    uxwlblDestinationCountry, "DestinationCountry", uxwlblIBAN, "IBANNumber", _
                    uxwlblPaymentDetails, "PaymentDetails", uxwlblChargesPaidBy, "ChargesPaidBy", _
                    uxwStatusText, "Status", uxwInteRemarks, "Remarks")
        End Select
    End Sub
End Class
