' Builds the whole request-details page from code: a head with a theme stylesheet, then a form
' holding a request-id selector, a MultiView with one View per kind of request, and two hidden
' panels. Each Build method creates controls and stores them in inherited fields so the page's
' other code can fill, show and hide them. Each Build method then passes its controls, mixed with
' HTML fragments, to AddParts, which appends them to a container in order. Table, fieldset and div
' tags are opened in one fragment and closed in a later one, so the order of parts inside each
' AddParts call decides the rendered markup. FrameworkInitialize runs the build once per page
' instance and then turns on request validation.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Every field set by the Build methods is declared in the inherited page class, which is where
    ''' the page's other code reads and fills these controls.
    ''' </summary>
    Public Class requestdetailsinfo_aspx
        Inherits Global.RequestDetailsInfo

        ''' <summary>
        ''' Opening markup for the detail panels: a fieldset with a legend, then two divs, after
        ''' which each caller opens a table, its first row and first caption cell. The 99 and 98
        ''' variants differ only in fieldset width; the inter-bank, intra-bank and wire views use
        ''' the 98% one with a 25% caption column, the others a 200px caption cell.
        ''' </summary>
        Private Const DetailsStart99 As String = "<fieldset style=""position: relative; width: 99%;""><legend class=""legend_label"">Request Details </legend><div style=""padding: 10px;""><div class=""INNER_FORM_grid"">"
        Private Const DetailsStart98 As String = "<fieldset style=""position: relative; width: 98%;""><legend class=""legend_label"">Request Details </legend><div style=""padding: 10px;""><div class=""INNER_FORM_grid"">"
        ''' <summary>
        ''' Closes the last value cell, row and table a caller opened after DetailsStart99 or
        ''' DetailsStart98, then the two divs and the fieldset of that opening markup, so a panel
        ''' that starts with one and ends with this is balanced.
        ''' </summary>
        Private Const DetailsEnd As String = "</td></tr></table></div></div></fieldset>"

        Public Sub New()
            ' The app-relative path lets the page resolve its own location and any ~-relative URL
            ' it meets.
            Me.AppRelativeVirtualPath = "~/RequestDetailsInfo.aspx"
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based hookup of page handlers such as Page_Load, so
        ''' handlers must be attached explicitly, as RemarkRange_DataBinding is through AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, then the tree is built, so every control field is
            ' set before any later page stage can touch it.
            MyBase.FrameworkInitialize()
            BuildControlTree()
            ' Marks the form, query string and cookie collections for validation, which is applied
            ' when those collections are read.
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1997355289
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

        ' Adds text as literal controls and controls as they are, in order.
        Private Shared Sub AddParts(ByVal container As Control, ByVal ParamArray parts As Object())
            ' Adding through IParserAccessor lets each container apply its own rule for parsed
            ' children instead of always calling Controls.Add.
            Dim accessor As IParserAccessor = container
            For Each part As Object In parts
                ' A string becomes a new LiteralControl on every call, so one string such as
                ' panelRowBreak can be passed repeatedly and yields a separate literal each time.
                Dim text As String = TryCast(part, String)
                If text IsNot Nothing Then
                    accessor.AddParsedSubObject(New LiteralControl(text))
                Else
                    accessor.AddParsedSubObject(part)
                End If
            Next
        End Sub

        Private Shared Function Indent(ByVal width As Integer) As String
            ' Yields a line break followed by width spaces; for example Indent(4) gives CR, LF and
            ' four spaces. It only shapes the rendered source, not the layout.
            Return vbCrLf & Space(width)
        End Function

        Private Shared Function Caption(ByVal text As String) As String
            ' Closes the previous value cell, writes a caption cell and opens the next value cell,
            ' so the label passed after it lands in that value cell. Three pairs per row give six
            ' columns, which is why the stop-payment grid row spans six.
            Return "</td><td style=""text-align: left;"">" & text & "</td><td>"
        End Function

        Private Shared Function RowCaption(ByVal text As String) As String
            ' Like Caption, but it first ends the current row and starts a new one, so it begins
            ' every row after the first in a panel.
            Return "</td></tr><tr><td style=""text-align: left;"">" & text & "</td><td>"
        End Function

        Private Shared Function WideRowCaption(ByVal text As String) As String
            ' The value cell spans three columns, so caption plus value (1 + 3) fills the four
            ' columns of a row that has two pairs, such as Amount and Is Processed in the
            ' inter-bank and intra-bank views.
            Return "</td></tr><tr><td style=""text-align: left;"">" & text & "</td><td colspan=""3"">"
        End Function

        ''' <summary>
        ''' Stores the new label in the inherited field passed ByRef so page code can set its text
        ''' later, applies this page's stylesheet skin, sets the ID, and returns the label for use
        ''' inside an AddParts list.
        ''' </summary>
        Private Function BuildLabel(ByRef target As Label, ByVal id As String) As Label
            Dim item As New Label()
            target = item
            item.ApplyStyleSheetSkin(Me)
            item.ID = id
            Return item
        End Function

        ''' <summary>
        ''' Shared because no skin is applied. Text is assigned only when given, so value literals
        ''' such as uxRequestDetails start with no text, while caption literals start with their
        ''' caption.
        ''' </summary>
        Private Shared Function BuildLiteral(ByRef target As Literal, ByVal id As String, Optional ByVal text As String = Nothing) As Literal
            Dim item As New Literal()
            target = item
            item.ID = id
            If text IsNot Nothing Then
                item.Text = text
            End If
            Return item
        End Function

        Private Function BuildPanel(ByRef target As Panel, ByVal id As String) As Panel
            Dim item As New Panel()
            target = item
            item.ApplyStyleSheetSkin(Me)
            item.ID = id
            Return item
        End Function

        ''' <summary>
        ''' Views get no skin; only the ID is set, the name by which the MultiView and page code
        ''' find the view.
        ''' </summary>
        Private Shared Function BuildView(ByRef target As View, ByVal id As String) As View
            Dim item As New View()
            target = item
            item.ID = id
            Return item
        End Function

        Private Sub BuildControlTree()
            ' The theme is set here, during FrameworkInitialize, which comes before PreInit; after
            ' that stage the page no longer accepts a theme change.
            Me.Theme = "bank_theme1"
            InitializeCulture()
            ' The document is assembled as doctype and html opening, head, body opening, form, and
            ' closing tags. The head has to be an HtmlHead control for the theme to be able to add
            ' its stylesheets to it.
            AddParts(Me, _
                vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf, _
                BuildHead(), _
                vbCrLf & "<body>" & Indent(4), _
                BuildForm(), _
                vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As New HtmlTitle()
            AddParts(title, "Request Details")
            Dim link As New HtmlLink()
            ' Keeping the link in dynamicStyleSheet under an ID lets page code swap its Href after
            ' the tree is built.
            dynamicStyleSheet = link
            link.Href = "App_Themes/bank_theme1/NewCSS/css/style_JALROTOR.css"
            ' rel and type are written as plain attributes through IAttributeAccessor, since Href
            ' is the only one of the three that HtmlLink exposes as a property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            link.ID = "dynamicStyleSheet"
            ' The base element sends links and form posts to the same window or frame the page is
            ' in.
            AddParts(head, vbCrLf & "    <base target=""_self"" />" & Indent(4), title, link)
            Return head
        End Function

        Private Function BuildForm() As HtmlForm
            Dim pageForm As New HtmlForm()
            ' Everything below is added under this form, so postback controls such as the request
            ' list sit inside it.
            form1 = pageForm
            pageForm.ID = "form1"
            ' Ends the current cell and row and opens a new row and cell; used once before each
            ' hidden panel so each panel gets its own row.
            Dim panelRowBreak As String = Indent(28) & "</td>" & Indent(24) & "</tr>" & Indent(24) & "<tr>" & Indent(28) & "<td>" & Indent(32)
            ' Order inside the form: request-id caption literal and request list in the first
            ' cell, then the set of views, then the loan-application and account-statement panels,
            ' each after a row break.
            AddParts(pageForm, _
                "<table cellspacing=""10"" cellpadding=""0"" border=""0"" align=""center"" width=""960""><tr><td>", _
                BuildLiteral(uxRequestId, "uxRequestId", "Request Id:"), _
                Indent(44), _
                BuildRequestList(), _
                Indent(40) & "</td>" & Indent(36) & "</tr>" & Indent(32) & "</table>" & Indent(32), _
                BuildRequestMultiView(), _
                panelRowBreak, _
                BuildLoanApplicationPanel(), _
                panelRowBreak, _
                BuildAccountStatementPanel(), _
                Indent(28) & "</td>" & Indent(24) & "</tr>" & Indent(20) & "</table>" & Indent(16) & "</div>" & Indent(12) & "</fieldset>" & Indent(8) & "</div>" & Indent(4) & "</div>" & Indent(4))
            Return pageForm
        End Function

        Private Function BuildRequestList() As DropDownList
            Dim requestList As New DropDownList()
            ' Held in uxdpRequestId so page code can fill the list and read the chosen request.
            uxdpRequestId = requestList
            requestList.ApplyStyleSheetSkin(Me)
            requestList.ID = "uxdpRequestId"
            requestList.CssClass = "input"
            requestList.Width = New Unit(200, UnitType.Pixel)
            ' A change of selection posts the form back at once, so the server sees the new
            ' request id without a separate button.
            requestList.AutoPostBack = True
            requestList.Font.Bold = True
            Return requestList
        End Function

        Private Function BuildRequestMultiView() As MultiView
            Dim requestViews As New MultiView()
            uxRequestMV = requestViews
            requestViews.ID = "uxRequestMV"
            ' The order here fixes each view's index: cheque 0, stop payment 1, fund transfer 2,
            ' loan 3, account statement 4, LC amendment 5, inter-bank 6, intra-bank 7, wire 8; any
            ' selection by index depends on it. The whitespace literals between views are
            ' discarded, since a MultiView keeps only View children, and no view renders until one
            ' is made active.
            AddParts(requestViews, _
                Indent(36), BuildChequeRequestView(), _
                Indent(36), BuildStopPaymentView(), _
                Indent(36), BuildFundTransferView(), _
                Indent(36), BuildLoanApplicationView(), _
                Indent(36), BuildAccountStatementView(), _
                Indent(36) & Indent(36), BuildLCAmendmentView(), _
                Indent(36), BuildInterBankFDView(), _
                Indent(36), BuildIntraBankView(), _
                Indent(36) & Indent(36), BuildWireRequestView(), _
                Indent(36) & Indent(32))
            Return requestViews
        End Function

        Private Function BuildChequeRequestView() As View
            ' This view has no panel of its own: one empty literal, uxRequestDetails, carries
            ' whatever cheque-request content page code supplies.
            Dim chequeView As View = BuildView(uxchequereuestView, "uxchequereuestView")
            AddParts(chequeView, _
                Indent(16), _
                BuildLiteral(uxRequestDetails, "uxRequestDetails"), _
                Indent(48) & "</td>" & Indent(44) & "</tr>" & Indent(40) & "</table>" & Indent(36))
            Return chequeView
        End Function

        Private Function BuildStopPaymentView() As View
            Dim stopView As View = BuildView(uxStopPaymentView, "uxStopPaymentView")
            ' The stop-payment view wraps a single panel, which holds both the label fields and
            ' the cheque-range grid.
            AddParts(stopView, Indent(40), BuildStopPaymentPanel(), Indent(36))
            Return stopView
        End Function

        Private Function BuildStopPaymentPanel() As Panel
            Dim stopPanel As Panel = BuildPanel(uxpnlstoppayment, "uxpnlstoppayment")
            ' Three caption and label pairs per row over three rows, with the first caption cell
            ' fixed at 200px; a final row opens one cell spanning all six columns for the
            ' cheque-range grid.
            AddParts(stopPanel, _
                DetailsStart99 & "<table style=""width: 100%""><tr><td style=""text-align: left; width: 200px"">Account Number:</td><td>", _
                BuildLabel(uxlblAccountNumber, "uxlblAccountNumber"), _
                Caption("Cheque Number:"), _
                BuildLabel(uxlblchequenumber, "uxlblchequenumber"), _
                Caption("Cheque Book Number:"), _
                BuildLabel(uxchequebooknumber, "uxchequebooknumber"), _
                RowCaption("Cheque Date:"), _
                BuildLabel(uxchequedate, "uxchequedate"), _
                Caption("Cheque Issued To:"), _
                BuildLabel(uxlblchequeissuedto, "uxlblchequeissuedto"), _
                Caption("Cheque Amount"), _
                BuildLabel(uxchequeamount, "uxchequeamount"), _
                RowCaption("Request Status:"), _
                BuildLabel(uxlblPaymentRequestStatus, "uxlblPaymentRequestStatus"), _
                Caption("Employee Comment:"), _
                BuildLabel(uxlblspRemarkByBankOfficer, "uxlblspRemarkByBankOfficer"), _
                "</td></tr><tr><td colspan=""6"">", _
                BuildRangeCheckBookGrid(), _
                Indent(52) & "</div>" & Indent(48) & "</div>" & Indent(44) & "</fieldset>" & Indent(40))
            Return stopPanel
        End Function

        Private Shared Sub ApplyColumnStyles(ByVal field As DataControlField)
            ' Headers are centered with the grid-1 class and item cells right-aligned with a 1px
            ' border; the template column gets the same styling as the bound ones.
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.CssClass = "grid-1"
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            field.ItemStyle.BorderWidth = New Unit(1, UnitType.Pixel)
        End Sub

        Private Shared Function BuildBoundField(ByVal headerText As String, ByVal dataField As String) As BoundField
            ' Each call returns a new field, so no column object is shared between grids or
            ' columns.
            Dim field As New BoundField()
            field.HeaderText = headerText
            field.DataField = dataField
            ApplyColumnStyles(field)
            Return field
        End Function

        Private Function BuildRangeCheckBookGrid() As GridView
            Dim grid As New GridView()
            ' Held in grdRangeCheckBook and hidden until page code sets Visible and binds data.
            grdRangeCheckBook = grid
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "grdRangeCheckBook"
            grid.Width = New Unit(100, UnitType.Percentage)
            ' Columns are declared below, so only these five appear; each DataField must match a
            ' column name in the bound data.
            grid.AutoGenerateColumns = False
            ' Paging shows at most five rows per page.
            grid.PageSize = 5
            grid.AllowPaging = True
            grid.Visible = False
            grid.Columns.Add(BuildBoundField("Cheque Book Number", "ChequeBookNumber"))
            grid.Columns.Add(BuildBoundField("Cheque Leaf Number", "ChequeNumber"))
            grid.Columns.Add(BuildBoundField(" Cheque Leaf No From ", "FromRange"))
            grid.Columns.Add(BuildBoundField("Cheque Leaf No To", "ToRange"))
            Dim remarksField As New TemplateField()
            ' The builder calls BuildRemarksTemplate once per data row to fill that row's cell;
            ' Nothing for the extract method means the template hands no two-way values back to
            ' the grid.
            remarksField.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf BuildRemarksTemplate), Nothing)
            remarksField.HeaderText = "Remarks"
            ApplyColumnStyles(remarksField)
            grid.Columns.Add(remarksField)
            Return grid
        End Function

        Private Sub BuildRemarksTemplate(ByVal container As Control)
            ' Each row gets its own text box with the same ID; the grid row is a naming container,
            ' so the rendered IDs still differ row by row.
            Dim remarkBox As New TextBox()
            remarkBox.TemplateControl = Me
            remarkBox.ApplyStyleSheetSkin(Me)
            remarkBox.ID = "uxRemarkRange"
            ' Disabled, so the remark is shown but cannot be edited, and a browser does not post a
            ' disabled input's value back.
            remarkBox.Enabled = False
            remarkBox.Width = New Unit(300, UnitType.Pixel)
            ' The text is set at data-binding time rather than here, because the row's data item
            ' exists only while the grid binds.
            AddHandler remarkBox.DataBinding, AddressOf RemarkRange_DataBinding
            AddParts(container, Indent(72), remarkBox, Indent(68))
        End Sub

        Public Sub RemarkRange_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim remarkBox As TextBox = CType(sender, TextBox)
            ' Page.Eval reads Remarks from the data item currently being bound, which is this
            ' row's item; Convert.ToString turns a null or DBNull value into an empty string.
            remarkBox.Text = Convert.ToString(Me.Eval("Remarks"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildFundTransferView() As View
            Dim transferView As View = BuildView(uxfundTransferview, "uxfundTransferview")
            AddParts(transferView, Indent(40), BuildFundTransferPanel(), Indent(36))
            Return transferView
        End Function

        Private Function BuildFundTransferPanel() As Panel
            ' The panel is kept in the field Panel6.
            Dim transferPanel As Panel = BuildPanel(Panel6, "Panel6")
            ' Nine caption and label pairs in three rows of three; this panel writes its own
            ' closing tags instead of using DetailsEnd.
            AddParts(transferPanel, _
                DetailsStart99 & "<table width=""100%""><tr><td style=""text-align: left; width: 200px"">Credit Account Name:</td><td>", _
                BuildLabel(uxlblcreditAccountName, "uxlblcreditAccountName"), _
                Caption("Deposit Account Name:"), _
                BuildLabel(uxlbldeposittAccountName, "uxlbldeposittAccountName"), _
                Caption("Payment Mode:"), _
                BuildLabel(uxlblpaymentmode, "uxlblpaymentmode"), _
                RowCaption("Amount:"), _
                BuildLabel(uxlblamount, "uxlblamount"), _
                Caption("Frequency:"), _
                BuildLabel(uxlblfrequency, "uxlblfrequency"), _
                Caption("Payment Schedule:"), _
                BuildLabel(uxlblpaymentschedule, "uxlblpaymentschedule"), _
                RowCaption("No of Payments"), _
                BuildLabel(uxlblNoofpayment, "uxlblNoofpayment"), _
                Caption("Start Date:"), _
                BuildLabel(uxlblstartdate, "uxlblstartdate"), _
                Caption("Request Status:"), _
                BuildLabel(uxlblfundrequeststatus, "uxlblfundrequeststatus"), _
                "</td></tr><tr></tr></table></div></div></fieldset>")
            Return transferPanel
        End Function

        Private Function BuildLoanApplicationView() As View
            Dim loanView As View = BuildView(uxLoanApplicationView, "uxLoanApplicationView")
            AddParts(loanView, Indent(40), BuildLoanPanel(), Indent(36))
            Return loanView
        End Function

        Private Function BuildLoanPanel() As Panel
            Dim loanPanel As Panel = BuildPanel(Panel1, "Panel1")
            ' The second caption is written out instead of through Caption so it also gets the
            ' fixed 200px width; the next rows hold two pairs and then one pair.
            AddParts(loanPanel, _
                DetailsStart99 & "<table width=""100%""><tr><td style=""text-align: left; width: 200px"">Loan Type:</td><td>", _
                BuildLabel(uxlblLoanType, "uxlblLoanType"), _
                "</td><td style=""text-align: left; width: 200px"">Loan Amount:</td><td>", _
                BuildLabel(uxloanAmount, "uxloanAmount"), _
                Caption("Period (In Month):"), _
                BuildLabel(uxperiodinmonth, "uxperiodinmonth"), _
                RowCaption("Expiry Date:"), _
                BuildLabel(uxexpiryDate, "uxexpiryDate"), _
                Caption("Request Status:"), _
                BuildLabel(uxrequeststatus, "uxrequeststatus"), _
                RowCaption("Remark By BankOfficer:"), _
                BuildLabel(uxlbllaRemarkByBankOfficer, "uxlbllaRemarkByBankOfficer"), _
                DetailsEnd)
            Return loanPanel
        End Function

        Private Function BuildAccountStatementView() As View
            Dim statementView As View = BuildView(uxAccountStatementView, "uxAccountStatementView")
            AddParts(statementView, Indent(40), BuildStatementPanel(), Indent(36))
            Return statementView
        End Function

        Private Function BuildStatementPanel() As Panel
            Dim statementPanel As Panel = BuildPanel(Panel2, "Panel2")
            ' Five pairs, three in the first row and two in the second, closed by DetailsEnd.
            AddParts(statementPanel, _
                DetailsStart99 & "<table width=""100%""><tr><td style=""text-align: left; width: 200px"">Account Number:</td><td>", _
                BuildLabel(uxlblAccountstatementNumber, "uxlblAccountstatementNumber"), _
                Caption("From Date:"), _
                BuildLabel(uxStatementfromdate, "uxStatementfromdate"), _
                Caption("To Date:"), _
                BuildLabel(uxStatementtodate, "uxStatementtodate"), _
                RowCaption("Request Status:"), _
                BuildLabel(uxlblAccountrequesttstatus, "uxlblAccountrequesttstatus"), _
                Caption("Remark By BankOfficer"), _
                BuildLabel(uxlblasRemarkByBankOfficer, "uxlblasRemarkByBankOfficer"), _
                DetailsEnd)
            Return statementPanel
        End Function

        Private Function BuildLCAmendmentView() As View
            Dim amendmentView As View = BuildView(uxLCAmendmentview, "uxLCAmendmentview")
            AddParts(amendmentView, Indent(40), BuildLCAmendmentPanel(), Indent(36))
            Return amendmentView
        End Function

        Private Function BuildLCAmendmentPanel() As Panel
            Dim amendmentPanel As Panel = BuildPanel(uxpnlLCAmendmentview, "uxpnlLCAmendmentview")
            ' Same layout as the account-statement panel: three pairs in the first row, two in the
            ' second, closed by DetailsEnd.
            AddParts(amendmentPanel, _
                DetailsStart99 & "<table width=""100%""><tr><td style=""text-align: left; width: 200px"">Account Number:</td><td>", _
                BuildLabel(uxlblAccNo, "uxlblAccNo"), _
                Caption("LC Number:"), _
                BuildLabel(uclblLCNo, "uclblLCNo"), _
                Caption("Amendment Date:"), _
                BuildLabel(uxlblAmendmentDate, "uxlblAmendmentDate"), _
                RowCaption("Request Status:"), _
                BuildLabel(uxlblrequeststatus, "uxlblrequeststatus"), _
                Caption("Remark By BankOfficer"), _
                BuildLabel(uxlblLCRemark, "uxlblLCRemark"), _
                DetailsEnd)
            Return amendmentPanel
        End Function

        Private Function BuildInterBankFDView() As View
            Dim interBankView As View = BuildView(uxInterBankFDView, "uxInterBankFDView")
            ' No panel wraps this view; its markup goes straight into the View. The account number
            ' and currency labels share the first value cell, then Bank, Branch and Beneficiary
            ' Account No each take a row with one wide value cell, followed by two rows of two
            ' pairs.
            AddParts(interBankView, _
                DetailsStart98 & "<table width=""100%""><tr><td style=""text-align: left; width: 25%"">Account Number:</td><td>", _
                BuildLabel(uxInteAccNo, "uxInteAccNo"), _
                Indent(60), _
                BuildLabel(uxInteCurrency, "uxInteCurrency"), _
                WideRowCaption("Bank:"), _
                BuildLabel(uxInteBank, "uxInteBank"), _
                WideRowCaption("Branch:"), _
                BuildLabel(uxInteBranch, "uxInteBranch"), _
                WideRowCaption("Beneficiary Account No:"), _
                BuildLabel(uxInteBenefiNo, "uxInteBenefiNo"), _
                RowCaption("Amount:"), _
                BuildLabel(uxInteAmount, "uxInteAmount"), _
                Caption("Is Processed:"), _
                BuildLabel(uxInteIsProcessed, "uxInteIsProcessed"), _
                RowCaption("Request Status:"), _
                BuildLabel(uxInteRequestStatus, "uxInteRequestStatus"), _
                Caption("Employee Comment:"), _
                BuildLabel(uxInteRemarks, "uxInteRemarks"), _
                DetailsEnd)
            Return interBankView
        End Function

        Private Function BuildIntraBankView() As View
            Dim intraBankView As View = BuildView(uxIntraBankView, "uxIntraBankView")
            ' Laid out like the inter-bank view: account number and currency share the first value
            ' cell, beneficiary account number and beneficiary share one wide cell, then two rows
            ' of two pairs.
            AddParts(intraBankView, _
                DetailsStart98 & "<table width=""100%""><tr><td style=""text-align: left; width: 25%"">Account Number:</td><td>", _
                BuildLabel(uxintraAccNo, "uxintraAccNo"), _
                Indent(60), _
                BuildLabel(uxIntraCurrency, "uxIntraCurrency"), _
                WideRowCaption("Beneficiary Account No:"), _
                BuildLabel(uxintraBenifiNo, "uxintraBenifiNo"), _
                Indent(60), _
                BuildLabel(uxIntraBenefi, "uxIntraBenefi"), _
                RowCaption("Amount:"), _
                BuildLabel(uxintraAmount, "uxintraAmount"), _
                Caption("Is Processed:"), _
                BuildLabel(uxIntraIsprocessed, "uxIntraIsprocessed"), _
                RowCaption("Request Status:"), _
                BuildLabel(uxintrareqstatus, "uxintrareqstatus"), _
                Caption("Employee Comment:"), _
                BuildLabel(uxintraremarks, "uxintraremarks"), _
                DetailsEnd)
            Return intraBankView
        End Function

        Private Function BuildWireRequestView() As View
            Dim wireView As View = BuildView(uxWireRequestView, "uxWireRequestView")
            ' Two caption and label pairs per row with a 25% caption column. In the Beneficiary
            ' Acc No row, the Swift Code label is placed in the same cell as its caption text,
            ' since no value cell is opened between them.
            AddParts(wireView, _
                DetailsStart98 & "<table width=""100%""><tr><td style=""text-align: left; width: 25%"">Account Number:</td><td>", _
                BuildLabel(uxwlblAccountNo, "uxwlblAccountNo"), _
                Caption("Remitters Name:"), _
                BuildLabel(uxwlblRemittersName, "uxwlblRemittersName"), _
                RowCaption("Amount of Transfer:"), _
                BuildLabel(uxwlblAmountofTransfer, "uxwlblAmountofTransfer"), _
                Caption("Transfer Amount:"), _
                BuildLabel(uxwlblTransferAmount, "uxwlblTransferAmount"), _
                RowCaption("Currency of ST-JALROTOR Account:"), _
                BuildLabel(uxwlblCurrency, "uxwlblCurrency"), _
                Caption("Intermediary Bank:"), _
                BuildLabel(uxwlblIntermediaryBank, "uxwlblIntermediaryBank"), _
                RowCaption("Swift Code(s):"), _
                BuildLabel(uxwlblSwiftCode, "uxwlblSwiftCode"), _
                Caption("Beneficiary's Bank:"), _
                BuildLabel(uxwlblBenifiaryatIntermediary, "uxwlblBenifiaryatIntermediary"), _
                RowCaption("Beneficiary Name:"), _
                BuildLabel(uxwlblBeneficiaryName, "uxwlblBeneficiaryName"), _
                Caption("Beneficiary's Bank Name:"), _
                BuildLabel(uxwlblBeneficiarysBank, "uxwlblBeneficiarysBank"), _
                RowCaption("Beneficiary Acc No:"), _
                BuildLabel(uxwlblBeneficiaryAccNo, "uxwlblBeneficiaryAccNo"), _
                "</td><td style=""text-align: left;"">Swift Code:", _
                BuildLabel(uxwlblswiftmadotory, "uxwlblswiftmadotory"), _
                RowCaption("Destination Country:"), _
                BuildLabel(uxwlblDestinationCountry, "uxwlblDestinationCountry"), _
                Caption("IBAN Number:"), _
                BuildLabel(uxwlblIBAN, "uxwlblIBAN"), _
                RowCaption("Payment Details:"), _
                BuildLabel(uxwlblPaymentDetails, "uxwlblPaymentDetails"), _
                Caption("Charges Paid By:"), _
                BuildLabel(uxwlblChargesPaidBy, "uxwlblChargesPaidBy"), _
                RowCaption("Request Status:"), _
                BuildLabel(uxwStatusText, "uxwStatusText"), _
                Caption("Employee Comment:"), _
                BuildLabel(uxwInteRemarks, "uxwInteRemarks"), _
                DetailsEnd)
            Return wireView
        End Function

        Private Function BuildLoanApplicationPanel() As Panel
            Dim loanPanel As Panel = BuildPanel(uxPanelLoanApplication, "uxPanelLoanApplication")
            ' Hidden until page code shows it; it holds only whitespace, so when visible it
            ' renders as an empty div with a 1px border.
            loanPanel.Visible = False
            loanPanel.BorderWidth = New Unit(1, UnitType.Pixel)
            AddParts(loanPanel, Indent(32))
            Return loanPanel
        End Function

        Private Function BuildAccountStatementPanel() As Panel
            Dim statementPanel As Panel = BuildPanel(uxPanelAccountStatement, "uxPanelAccountStatement")
            ' Hidden until page code shows it. Its six caption literals come with preset text and
            ' its six value literals start empty, all in one table row, so that row has twelve
            ' cells.
            statementPanel.Visible = False
            statementPanel.BorderStyle = BorderStyle.Solid
            statementPanel.BorderWidth = New Unit(0, UnitType.Pixel)
            ' Closes a caption cell and opens the value cell after it; "</td><td>" then closes
            ' that value cell and opens the next caption cell.
            Dim valueCell As String = Indent(44) & "</td>" & Indent(44) & "<td>" & Indent(48)
            AddParts(statementPanel, _
                Indent(36) & "<table style=""width: 100%"">" & Indent(40) & "<tr>" & Indent(44) & "<td style=""width: 180px"" align=""left"">" & Indent(48), _
                BuildLiteral(uxAccountNo, "uxAccountNo", "Account Number :"), _
                valueCell, _
                BuildLiteral(uxAccountNumber, "uxAccountNumber"), _
                "</td><td>", _
                BuildLiteral(uxCustomerName1, "uxCustomerName1", "Customer Name :"), _
                valueCell, _
                BuildLiteral(uxCustomerAccountStatement, "uxCustomerAccountStatement"), _
                "</td><td>", _
                BuildLiteral(uxFromDateLiteral0, "uxFromDateLiteral0", "From Date :"), _
                valueCell, _
                BuildLiteral(uxFromDate, "uxFromDate"), _
                "</td><td>", _
                BuildLiteral(uxToDateLiteral0, "uxToDateLiteral0", "To Date :"), _
                valueCell, _
                BuildLiteral(uxTodate, "uxTodate"), _
                "</td><td>", _
                BuildLiteral(uxStatus1, "uxStatus1", "Status  :"), _
                valueCell, _
                BuildLiteral(uxStatusAccountStatement, "uxStatusAccountStatement"), _
                "</td><td>", _
                BuildLiteral(uxRemarkByBankOfficerliteral, "uxRemarkByBankOfficerliteral", "Remark By BankOfficer  :"), _
                valueCell, _
                BuildLiteral(uxRemarkByBankOfficer, "uxRemarkByBankOfficer"), _
                Indent(44) & "</td>" & Indent(40) & "</tr>" & Indent(36) & "</table>" & Indent(32))
            Return statementPanel
        End Function
    End Class
End Namespace
