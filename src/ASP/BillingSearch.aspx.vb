' Builds the bill search page as a tree of controls inside the billing master page. It has a row
' of search filters, a paged results grid in a second update panel, a progress message, and
' headings plus a remarks box for one bill's details. FrameworkInitialize first points the page at
' its shared string resource and then builds the tree, which registers two content templates for
' the master's placeholders. Each template is built on demand by a chain of small builder methods,
' and each grid column binds its row fields when the grid is data bound. The render delegates
' write static markup from the resource, today's date and child controls picked by index, so the
' order in which children are added must match the order in which they are rendered.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Script.Serialization
Imports System.Data.SqlClient
Imports System.Globalization

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class billing_billingsearch_aspx
    Inherits Global.BL_BillingHome
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Set by the first constructor so that the resource read and the dependency list are built
    ''' once for the type and reused by every later page instance.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource. FrameworkInitialize hands it to SetStringResourcePointer,
    ''' and each WriteUTF8ResourceString and CreateResourceBasedLiteralControl call reads an offset
    ''' and a length inside it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the eight files named in the constructor, registered on each instance by
    ''' AddWrappedFileDependencies in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/Billing/BillingSearch.aspx"
        ' Only the first construction reads the resource and builds the dependency list; later
        ' instances reuse the shared values as they stand.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' VB array bounds are inclusive, so (7) gives eight slots, 0 to 7. They hold this
            ' page, the master and two user controls, each followed by its code file.
            Dim dependencies(7) As String
            dependencies(0) = "~/Billing/BillingSearch.aspx"
            dependencies(1) = "~/Billing/BillingHome.master"
            dependencies(2) = "~/Billing/BillingHome.master.vb"
            dependencies(3) = "~/UIComponents/Alerts.ascx"
            dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
            dependencies(5) = "~/UIComponents/ToolBar.ascx"
            dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
            dependencies(7) = "~/Billing/BillingSearch.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds and is set again on every construction, giving
        ' requests to this page a very long execution limit.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off wiring of page handlers by method name, such as Page_Load, so any
    ''' page event handler must be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        ' The MasterHead content gets no child controls; everything it outputs comes from
        ' __RenderContent1 through this render delegate.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent1))
    End Sub

    ''' <summary>
    ''' Writes the head markup as two resource slices with today's server date spliced between them.
    ''' The slices run on without gaps. The first covers offsets 0 to 6173, and the second starts at
    ''' 6174 with length 12497, so it ends just before 18671, where __BuildControl__control10 starts
    ''' reading. Changing one length shifts every later offset.
    ''' </summary>
    Private Sub __RenderContent1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 0, 6174, True)
        ' The date is written into a quoted script string, so the format must never produce a
        ' single quote. MMM gives the current culture's month abbreviation.
        __w.Write(DateTime.Today.ToString("dd MMM yyyy"))
        __w.Write("');" & vbCrLf & vbCrLf & "            $('#txtSelectedDate').val('")
        ' No culture is passed here, so the '/' in the pattern is replaced by the current
        ' culture's date separator, unlike the invariant call in __RenderContent2.
        __w.Write(DateTime.Today.ToString("dd/MM/yyyy"))
        Me.WriteUTF8ResourceString(__w, 6174, 12497, True)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlhideditrights() As HtmlInputHidden
        ' Hidden field kept in the page's hideditrights member; it starts empty and is child 0 of
        ' the DoctorContentPlaceHolder content.
        Dim ctrl As New HtmlInputHidden()
        hideditrights = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hideditrights"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhiddelright() As HtmlInputHidden
        ' Hidden field kept in hiddelright with no starting value; it is child 1 of the
        ' DoctorContentPlaceHolder content.
        Dim ctrl As New HtmlInputHidden()
        hiddelright = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiddelright"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidDecimal() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidDecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDecimal"
        ' The default of 2 is read back by __DataBind__control45 as the number of decimal places
        ' in the Amount column. Val turns an empty or non-numeric value into 0 places.
        ctrl.Value = "2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidHeight() As HtmlInputHidden
        ' Hidden field kept in hidHeight with no starting value; it is child 3 and is rendered
        ' just before the DivDashBoardOP markup.
        Dim ctrl As New HtmlInputHidden()
        hidHeight = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidHeight"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtFDate() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtFDate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtFDate"
        ctrl.Name = "txtFDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "TextMask")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        ' MaxLength 10 fits a dd/MM/yyyy date exactly: 2 + 1 + 2 + 1 + 4 characters.
        ctrl.MaxLength = 10
        ' Each keypress goes through the client function NumbersOnly, and a false result cancels
        ' the key. The To date box below uses the same check.
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtTDate() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtTDate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtTDate"
        ctrl.Name = "txtTDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "TextMask")
        ' The style value keeps a line break and indentation inside the attribute; the browser
        ' reads it as whitespace between declarations.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;" & vbCrLf & "                    margin-left: 0px;")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBillno() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtBillno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtBillno"
        ctrl.Name = "txtBillno"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; margin-left: 1px;")
        ' The browser limits the bill number to six characters. Unlike the date boxes, this box
        ' has no keypress filter.
        ctrl.MaxLength = 6
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As ListItem
        Dim item As New ListItem()
        ' The empty value makes All the unfiltered choice. Because it is added first, it is also
        ' the default selection of ddlBill.
        item.Value = ""
        item.Text = "All"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As ListItem
        Dim item As New ListItem()
        item.Value = "C"
        item.Text = "Cash"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As ListItem
        Dim item As New ListItem()
        item.Value = "R"
        item.Text = "Credit"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As ListItem
        Dim item As New ListItem()
        item.Value = "M"
        item.Text = "Complimentary"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As ListItem
        Dim item As New ListItem()
        item.Value = "I"
        item.Text = "Inpatient"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As ListItem
        Dim item As New ListItem()
        item.Value = "O"
        item.Text = "OP-Credit"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As ListItemCollection)
        ' The order of the Add calls sets the dropdown order: All, Cash, Credit, Complimentary,
        ' Inpatient, OP-Credit.
        Dim allItem As ListItem = Me.__BuildControl__control4()
        __ctrl.Add(allItem)
        Dim cashItem As ListItem = Me.__BuildControl__control5()
        __ctrl.Add(cashItem)
        Dim creditItem As ListItem = Me.__BuildControl__control6()
        __ctrl.Add(creditItem)
        Dim complimentaryItem As ListItem = Me.__BuildControl__control7()
        __ctrl.Add(complimentaryItem)
        Dim inpatientItem As ListItem = Me.__BuildControl__control8()
        __ctrl.Add(inpatientItem)
        Dim opCreditItem As ListItem = Me.__BuildControl__control9()
        __ctrl.Add(opCreditItem)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlddlBill() As DropDownList
        Dim ctrl As New DropDownList()
        ddlBill = ctrl
        ctrl.TemplateControl = Me
        ' Applies any stylesheet-theme skin first, so the explicit settings that follow override
        ' the skin.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlBill"
        CType(ctrl, IAttributeAccessor).SetAttribute("name", "ddlBill")
        CType(ctrl, IAttributeAccessor).SetAttribute("size", "1")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width:100%")
        ' The items are filled while the control is built, so they already exist when view state
        ' or posted values pick the selected one.
        Me.__BuildControl__control3(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientName() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPatientName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtPatientName"
        ctrl.Name = "txtPatientName"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 96%;")
        ' The browser caps patient names at 100 characters; the box spans three cells of the
        ' filter table.
        ctrl.MaxLength = 100
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientNo() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPatientNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtPatientNo"
        ctrl.Name = "txtPatientNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        ' The patient ID box allows up to ten characters and has no keypress filter.
        ctrl.MaxLength = 10
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSearch() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnSearch = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnSearch"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "min-width:100px;")
        ' As a plain button it does not submit the form. A server-side click comes through
        ' ServerClick, which the trigger on UpdatePanel2 turns into a partial refresh of the
        ' results panel.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Search [Alt+R]"
        ' The access keys R and C match the [Alt+R] and [Alt+C] hints in the button captions; keep
        ' the two in step when either changes.
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "R")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Search bills")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnClear() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnClear = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnClear"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "min-width:100px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Clear [Alt+C]"
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "C")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear search")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        ' Builds the filter table inside Updatepanel_Master1. Literals carry the table markup and
        ' each input sits between them in document order, so a control added out of sequence would
        ' render in the wrong cell.
        Dim fromDate, toDate, billNoText As HtmlInputText
        Dim billTypeList As DropDownList
        Dim patientNameText, patientNoText As HtmlInputText
        Dim searchButton, clearButton As HtmlInputButton
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <table cellspacing=""0"" cellpadding=""0"" style=""width:75%"">" & vbCrLf & "             <tr>" & vbCrLf & "                <td style=""width:5%;text-align:right;padding-right:10px;"">From</td>" & vbCrLf & "                <td style=""width:10%"">"))
        fromDate = Me.__BuildControltxtFDate()
        parser.AddParsedSubObject(fromDate)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                <td style=""width:5%;text-align:right;padding-right:10px;"">To</td>" & vbCrLf & "                <td style=""width:10%"">"))
        toDate = Me.__BuildControltxtTDate()
        parser.AddParsedSubObject(toDate)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                <td style=""width:5%;text-align:right;padding-right:10px;"">Bill#</td>" & vbCrLf & "                <td style=""width:10%"">"))
        billNoText = Me.__BuildControltxtBillno()
        parser.AddParsedSubObject(billNoText)
        parser.AddParsedSubObject(New LiteralControl("</td>               " & vbCrLf & "                <td style=""width:5%;text-align:right;padding-right:10px;"">Bill Type</td>" & vbCrLf & "                <td style=""width:10%"">"))
        billTypeList = Me.__BuildControlddlBill()
        parser.AddParsedSubObject(billTypeList)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "             </tr>" & vbCrLf & "             <tr>" & vbCrLf & "                <td style=""text-align:right;padding-right:10px;"">Patient Name</td>" & vbCrLf & "                <td colspan=""3"">"))
        patientNameText = Me.__BuildControltxtPatientName()
        parser.AddParsedSubObject(patientNameText)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                <td style=""text-align:right;padding-right:10px;"">Patient ID</td>" & vbCrLf & "                <td style="""">"))
        patientNoText = Me.__BuildControltxtPatientNo()
        parser.AddParsedSubObject(patientNoText)
        ' Search and Clear share the last cell of the second row, which spans two columns and is
        ' right-aligned.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                <td colspan=""2"" style=""text-align:right;""> <span class=""Spacer""></span>" & vbCrLf & "                "))
        searchButton = Me.__BuildControlbtnSearch()
        parser.AddParsedSubObject(searchButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 "))
        clearButton = Me.__BuildControlbtnClear()
        parser.AddParsedSubObject(clearButton)
        parser.AddParsedSubObject(New LiteralControl("                " & vbCrLf & "                 </td>" & vbCrLf & "             </tr>" & vbCrLf & "            </table>" & vbCrLf & "                " & vbCrLf & "               " & vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatepanel_Master1() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        Updatepanel_Master1 = ctrl
        ctrl.TemplateControl = Me
        ' The panel's contents are built by __BuildControl__control2 when the panel instantiates
        ' its template, not at this point.
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        ctrl.ID = "Updatepanel_Master1"
        ' Mono's UpdatePanel has no IAttributeAccessor: set the style only where the panel takes attributes.
        TryCast(CObj(ctrl), IAttributeAccessor)?.SetAttribute("style", "width:100%;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As PagerSettings)
        ' NumericFirstLast shows page numbers with First and Last links. The Next and Prev. texts
        ' are set, but this mode does not show them.
        __ctrl.Mode = PagerButtons.NumericFirstLast
        __ctrl.FirstPageText = "First"
        __ctrl.NextPageText = "Next"
        __ctrl.PreviousPageText = "Prev."
        __ctrl.LastPageText = "Last"
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
        ' The pager row takes the pgr class for styling.
        __ctrl.CssClass = "pgr"
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As DataBoundLiteralControl
        ' Two static strings around one bound slot. The output is static 0, then the bound value,
        ' then static 1.
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                           ")
        literal.SetStaticString(1, vbCrLf & "                                                                           ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control16
        Return literal
    End Function

    ''' <summary>
    ''' DataItemIndex counts rows across the whole data source, not within the page. With PageSize
    ''' 12, the first row of page 2 has index 12 and shows 13.
    ''' </summary>
    Public Sub __DataBind__control16(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(container.DataItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ' Every row has its own hidSlno; the row's naming container keeps the server-side unique
        ' IDs distinct.
        ctrl.ID = "hidSlno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control17
        Return ctrl
    End Function

    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' Holds the same 1-based number as the visible Sl# text of that row, written as the
        ' input's value.
        target.Value = Convert.ToString(container.DataItemIndex + 1, CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control15(ByVal __ctrl As Control)
        ' The Sl# cell holds the numbered literal followed by the hidden hidSlno input.
        Dim rowNumber As DataBoundLiteralControl = Me.__BuildControl__control16()
        Dim slnoField As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowNumber)
        slnoField = Me.__BuildControl__control17()
        parser.AddParsedSubObject(slnoField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
        ' The Sl# header takes 2% of the grid width, the narrowest of the eleven columns.
        __ctrl.Width = New Unit(2.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As TemplateField
        Dim field As New TemplateField()
        ' Passing Nothing as the extract method makes the template one-way: values are bound into
        ' it but never read back.
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control15), Nothing)
        field.HeaderText = "Sl#"
        Me.__BuildControl__control18(field.HeaderStyle)
        Me.__BuildControl__control19(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control21(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(8.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control22(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As BoundField
        Dim field As New BoundField()
        ' A BoundField reads BMD_DATE from each row and HTML-encodes it. The data source must
        ' expose a column with this name, or binding fails for that row.
        field.DataField = "BMD_DATE"
        field.HeaderText = "Date"
        Me.__BuildControl__control21(field.HeaderStyle)
        Me.__BuildControl__control22(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(6.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As BoundField
        Dim field As New BoundField()
        ' Bill numbers come from the BM_NO column and are shown as the source supplies them, with
        ' no formatting.
        field.DataField = "BM_NO"
        field.HeaderText = "Bill#"
        Me.__BuildControl__control24(field.HeaderStyle)
        Me.__BuildControl__control25(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                           ")
        literal.SetStaticString(1, vbCrLf & "                                                                        ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control28
        Return literal
    End Function

    ''' <summary>
    ''' Shows IP only when BMC_IPOP equals "I" and OP for every other value. For example, "O" gives
    ''' OP, and so does any other code.
    ''' </summary>
    Public Sub __DataBind__control28(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("BMC_IPOP") = "I", "IP", "OP"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control27(ByVal __ctrl As Control)
        Dim typeLiteral As DataBoundLiteralControl = Me.__BuildControl__control28()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(typeLiteral)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control29(ByVal __ctrl As TableItemStyle)
        ' This header is right-aligned while its cells are left-aligned by
        ' __BuildControl__control30.
        __ctrl.HorizontalAlign = HorizontalAlign.Right
        __ctrl.Width = New Unit(3.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control30(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control27), Nothing)
        field.HeaderText = "Type"
        Me.__BuildControl__control29(field.HeaderStyle)
        Me.__BuildControl__control30(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control32(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(6.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control33(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As BoundField
        Dim field As New BoundField()
        field.DataField = "PAYMENTTYPE"
        field.HeaderText = "Payment Type"
        Me.__BuildControl__control32(field.HeaderStyle)
        Me.__BuildControl__control33(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control35(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(8.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control36(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As BoundField
        Dim field As New BoundField()
        ' Patient IDs come from PT_NO; the same column also feeds the data-ptno attribute of the
        ' photo in the Patient Name cell.
        field.DataField = "PT_NO"
        field.HeaderText = "Patient ID"
        Me.__BuildControl__control35(field.HeaderStyle)
        Me.__BuildControl__control36(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As DataBoundLiteralControl
        ' Four static strings and three bound slots combine into one img tag. DO_CODE fills
        ' data-docode, PT_NO fills data-ptno and the photo path fills src, each inside single
        ' quotes.
        Dim literal As New DataBoundLiteralControl(4, 3)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                            <img id=""imgPatient"" alt="""" class=""PLink"" data-docode='")
        literal.SetStaticString(1, "' " & vbCrLf & "                                                                                data-ptno='")
        literal.SetStaticString(2, "' src='")
        literal.SetStaticString(3, "'" & vbCrLf & "                                                                                style=""height: 20px;"" />" & vbCrLf & "                                                                           ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control39
        Return literal
    End Function

    ''' <summary>
    ''' Me.Eval reads from the page's current data item, which is this grid row while the row is
    ''' being bound.
    ''' </summary>
    Public Sub __DataBind__control39(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("DO_CODE"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, Convert.ToString(Me.Eval("PT_NO"), CultureInfo.CurrentCulture))
        ' An empty PatientPhoto falls back to the no-photo image. Otherwise src is Photo followed
        ' directly by PatientPhoto, so Photo must already end with any separator. IIf evaluates
        ' both branches, so the Photo column is read for every row.
        target.SetDataBoundString(2, Convert.ToString(IIf(Me.Eval("PatientPhoto").ToString() = "", "../Img/nophoto.png", Me.Eval("Photo") & Me.Eval("PatientPhoto")), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As Label
        Dim lbl As New Label()
        lbl.TemplateControl = Me
        lbl.ApplyStyleSheetSkin(Me)
        lbl.ID = "SAC_ALIAS"
        lbl.CssClass = "spnPatientName"
        AddHandler lbl.DataBinding, AddressOf Me.__DataBinding__control40
        Return lbl
    End Function

    Public Sub __DataBinding__control40(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As Label = CType(sender, Label)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' Dots are stripped from the alias before a dot and space are added back. An alias of
        ' "Mr." or "Mr" both become "Mr. " before PTC_NAME, and an empty alias gives ". " followed
        ' by the name.
        target.Text = Convert.ToString(Me.Eval("SAC_ALIAS").ToString().Replace(".", "") & ". " & Me.Eval("PTC_NAME"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control38(ByVal __ctrl As Control)
        ' The Patient Name cell shows the photo image, followed by the label with the alias and
        ' the name.
        Dim photoLiteral As DataBoundLiteralControl = Me.__BuildControl__control39()
        Dim patientLabel As Label
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(photoLiteral)
        patientLabel = Me.__BuildControl__control40()
        parser.AddParsedSubObject(patientLabel)
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                                                                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control41(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(15.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control42(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        ' Cells take the PInfoTd class; the header style above only sets alignment, width and
        ' font.
        __ctrl.CssClass = "PInfoTd"
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control38), Nothing)
        field.HeaderText = "Patient Name"
        Me.__BuildControl__control41(field.HeaderStyle)
        Me.__BuildControl__control42(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                           ")
        literal.SetStaticString(1, vbCrLf & "                                                                        ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control45
        Return literal
    End Function

    Public Sub __DataBind__control45(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' The amount uses as many decimal places as hidDecimal holds at bind time. With the
        ' default "2", 1234.5 becomes 1,234.50 when the regional settings group by thousands. The
        ' three TriState.UseDefault arguments take the leading-zero, negative-parentheses and
        ' grouping choices from the current regional settings.
        target.SetDataBoundString(0, Convert.ToString(FormatNumber(container.DataItem("BMN_NETAMT"), CInt(Val(hidDecimal.Value)), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control44(ByVal __ctrl As Control)
        ' The Amount cell holds only the formatted literal; the Amount class and right alignment
        ' come from the column styles.
        Dim amountLiteral As DataBoundLiteralControl = Me.__BuildControl__control45()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(amountLiteral)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control46(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "Amount"
        __ctrl.HorizontalAlign = HorizontalAlign.Right
        ' The Amount header takes 10% of the width and is right-aligned like its cells.
        __ctrl.Width = New Unit(10.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control47(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "Amount"
        __ctrl.HorizontalAlign = HorizontalAlign.Right
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control43() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control44), Nothing)
        field.HeaderText = "Amount"
        Me.__BuildControl__control46(field.HeaderStyle)
        Me.__BuildControl__control47(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As Label
        Dim lbl As New Label()
        lbl.TemplateControl = Me
        lbl.ApplyStyleSheetSkin(Me)
        lbl.ID = "lblDoctor"
        lbl.CssClass = "spnPatientName"
        AddHandler lbl.DataBinding, AddressOf Me.__DataBinding__control50
        Return lbl
    End Function

    Public Sub __DataBinding__control50(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As Label = CType(sender, Label)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' The Doctor Name cell shows DOC_NAME as its label text; a null value becomes an empty
        ' string through Convert.ToString.
        target.Text = Convert.ToString(Me.Eval("DOC_NAME"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control49(ByVal __ctrl As Control)
        Dim doctorLabel As Label
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                           "))
        doctorLabel = Me.__BuildControl__control50()
        parser.AddParsedSubObject(doctorLabel)
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                                                                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control51(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(15.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control52(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control49), Nothing)
        field.HeaderText = "Doctor Name"
        Me.__BuildControl__control51(field.HeaderStyle)
        Me.__BuildControl__control52(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control55() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                         ")
        literal.SetStaticString(1, "                                                                          " & vbCrLf & "                                                                           ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control55
        Return literal
    End Function

    Public Sub __DataBind__control55(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' Only the exact text "Cancelled" adds the legend div; any other CancelStatus leaves just
        ' whitespace and the hidden field in the cell. The div markup is written as is, without
        ' encoding.
        target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("CancelStatus") = "Cancelled", "<div class='Cancelled RowLegend'>Cancelled</div> ", ""), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control56() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdfbmcslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control56
        Return ctrl
    End Function

    Public Sub __DataBinding__control56(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' Stores each row's BMC_SLNO in a hidden hdfbmcslno input inside the Status cell.
        target.Value = Convert.ToString(container.DataItem("BMC_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control54(ByVal __ctrl As Control)
        Dim statusLiteral As DataBoundLiteralControl = Me.__BuildControl__control55()
        Dim slnoField As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(statusLiteral)
        slnoField = Me.__BuildControl__control56()
        parser.AddParsedSubObject(slnoField)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control57(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(10.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control58(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control54), Nothing)
        field.HeaderText = "Status"
        Me.__BuildControl__control57(field.HeaderStyle)
        Me.__BuildControl__control58(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control61() As Label
        Dim lbl As New Label()
        lbl.TemplateControl = Me
        lbl.ApplyStyleSheetSkin(Me)
        lbl.ID = "lblUser"
        lbl.CssClass = "spnPatientName"
        AddHandler lbl.DataBinding, AddressOf Me.__DataBinding__control61
        Return lbl
    End Function

    Public Sub __DataBinding__control61(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As Label = CType(sender, Label)
        container = CType(target.BindingContainer, IDataItemContainer)
        ' The User cell shows UserName in a label with the same spnPatientName class as the doctor
        ' and patient labels.
        target.Text = Convert.ToString(Me.Eval("UserName"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control60(ByVal __ctrl As Control)
        Dim userLabel As Label
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                           "))
        userLabel = Me.__BuildControl__control61()
        parser.AddParsedSubObject(userLabel)
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                                                                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control62(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Width = New Unit(15.0, UnitType.Percentage)
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control63(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.Font.Names = New String() {"Arial"}
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control60), Nothing)
        field.HeaderText = "User"
        Me.__BuildControl__control62(field.HeaderStyle)
        Me.__BuildControl__control63(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As DataControlFieldCollection)
        Dim slnoColumn As TemplateField = Me.__BuildControl__control14()
        __ctrl.Add(slnoColumn)
        Dim statusColumn, userColumn As TemplateField
        Dim dateColumn As BoundField = Me.__BuildControl__control20()
        __ctrl.Add(dateColumn)
        Dim billNoColumn As BoundField = Me.__BuildControl__control23()
        __ctrl.Add(billNoColumn)
        Dim typeColumn As TemplateField = Me.__BuildControl__control26()
        __ctrl.Add(typeColumn)
        Dim paymentTypeColumn As BoundField = Me.__BuildControl__control31()
        __ctrl.Add(paymentTypeColumn)
        Dim patientIdColumn As BoundField = Me.__BuildControl__control34()
        __ctrl.Add(patientIdColumn)
        Dim patientNameColumn As TemplateField = Me.__BuildControl__control37()
        __ctrl.Add(patientNameColumn)
        Dim amountColumn As TemplateField = Me.__BuildControl__control43()
        __ctrl.Add(amountColumn)
        Dim doctorColumn As TemplateField = Me.__BuildControl__control48()
        __ctrl.Add(doctorColumn)
        statusColumn = Me.__BuildControl__control53()
        __ctrl.Add(statusColumn)
        userColumn = Me.__BuildControl__control59()
        __ctrl.Add(userColumn)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlgrdBillSearch() As GridView
        Dim ctrl As New GridView()
        grdBillSearch = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "grdBillSearch"
        ' A static client ID keeps the table's id as grdBillSearch in the browser, whatever
        ' containers surround it.
        ctrl.ClientIDMode = ClientIDMode.Static
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top:0px;")
        ctrl.CssClass = "CommonTable"
        ctrl.AllowSorting = True
        ' Only the columns built in __BuildControl__control13 appear; none are taken from the data
        ' source.
        ctrl.AutoGenerateColumns = False
        ctrl.BorderStyle = BorderStyle.None
        ctrl.CellPadding = 4
        ctrl.AllowPaging = True
        ' Keeps the column headers visible when a search returns no rows.
        ctrl.ShowHeaderWhenEmpty = True
        ctrl.GridLines = GridLines.None
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ' Twelve rows per page. The Sl# numbers carry on across pages because they are based on
        ' DataItemIndex.
        ctrl.PageSize = 12
        Me.__BuildControl__control11(ctrl.PagerSettings)
        Me.__BuildControl__control12(ctrl.PagerStyle)
        Me.__BuildControl__control13(ctrl.Columns)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivRightSummary() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivRightSummary = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivRightSummary"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow")
        ' A fixed height of 437px and an offset of 145px from the top, set as inline style.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 437px; top: 145px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As Control)
        ' Builds the content of UpdatePanel2. It holds the resource slice at 18671 (length 389,
        ' ending at 19060), the grid, the slice at 19060 (length 529, ending at 19589) and then
        ' the summary div. 19589 is exactly where __RenderContent2 starts reading.
        Dim grid As GridView
        Dim summary As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18671, 389, True))
        grid = Me.__BuildControlgrdBillSearch()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19060, 529, True))
        summary = Me.__BuildControlDivRightSummary()
        parser.AddParsedSubObject(summary)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control65() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        ' A ServerClick from btnSearch, or from btnClear below, posts back asynchronously and
        ' refreshes UpdatePanel2, although both buttons sit in the other panel.
        trigger.ControlID = "btnSearch"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control66() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btnClear"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control64(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim searchTrigger As AsyncPostBackTrigger = Me.__BuildControl__control65()
        __ctrl.Add(searchTrigger)
        Dim clearTrigger As AsyncPostBackTrigger = Me.__BuildControl__control66()
        __ctrl.Add(clearTrigger)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel2() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdatePanel2 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
        ctrl.ID = "UpdatePanel2"
        ' Mono's UpdatePanel has no IAttributeAccessor: set the style only where the panel takes attributes.
        TryCast(CObj(ctrl), IAttributeAccessor)?.SetAttribute("style", "width: 100%;height: 100%;")
        Me.__BuildControl__control64(ctrl.Triggers)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control67(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' Text shown during an async postback. divLoadMessage sets no AssociatedUpdatePanelID, so
        ' it appears for a postback from either panel.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        divLoadMessage = ctrl
        ctrl.TemplateControl = Me
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control67))
        ctrl.ID = "divLoadMessage"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlname() As HtmlGenericControl
        ' The name heading and the five value headings after it (billno, ptno, billdate, billtype,
        ' net) start with only whitespace inside them.
        Dim ctrl As New HtmlGenericControl("h1")
        name = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppStatus")
        ctrl.ID = "name"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbillno() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("h1")
        billno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "SmallValues")
        ctrl.ID = "billno"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlptno() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("h1")
        ptno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "SmallValues")
        ctrl.ID = "ptno"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbilldate() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("h1")
        billdate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "SmallValues")
        ctrl.ID = "billdate"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbilltype() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("h1")
        billtype = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "SmallValues")
        ctrl.ID = "billtype"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlnet() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("h1")
        net = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "SmallValues")
        ctrl.ID = "net"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtCancelRemarks() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtCancelRemarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtCancelRemarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "")
        ctrl.Rows = 10
        ' The 500-character limit is a plain attribute for the browser; the server control adds no
        ' length check of its own.
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 10px; width: 90%; margin-bottom: 10px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdbillno() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdbillno = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdbillno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' Starts empty; it is the last child, at index 14, and is rendered just before the closing
        ' div.
        ctrl.Value = ""
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent2(ByVal __ctrl As Control)
        ' Static client IDs for this content, so children that inherit the mode keep their own IDs
        ' in the browser.
        __ctrl.ClientIDMode = ClientIDMode.Static
        Dim editRightsField As HtmlInputHidden = Me.__BuildControlhideditrights()
        Dim patientNoHeading, billDateHeading, billTypeHeading, netHeading As HtmlGenericControl
        Dim remarksArea As HtmlTextArea
        Dim billNoField, deleteRightField, decimalField, heightField As HtmlInputHidden
        Dim searchPanel, resultPanel As UpdatePanel
        Dim loadProgress As UpdateProgress
        Dim nameHeading, billNoHeading As HtmlGenericControl
        ' No literals are added between children, so their indexes in Controls are exactly the
        ' ones __RenderContent2 uses: 0 hideditrights, 1 hiddelright, 2 hidDecimal, 3 hidHeight, 4
        ' Updatepanel_Master1, 5 UpdatePanel2, 6 divLoadMessage, 7 name, 8 billno, 9 ptno, 10
        ' billdate, 11 billtype, 12 net, 13 txtCancelRemarks, 14 hdbillno.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(editRightsField)
        deleteRightField = Me.__BuildControlhiddelright()
        parser.AddParsedSubObject(deleteRightField)
        decimalField = Me.__BuildControlhidDecimal()
        parser.AddParsedSubObject(decimalField)
        heightField = Me.__BuildControlhidHeight()
        parser.AddParsedSubObject(heightField)
        searchPanel = Me.__BuildControlUpdatepanel_Master1()
        parser.AddParsedSubObject(searchPanel)
        resultPanel = Me.__BuildControlUpdatePanel2()
        parser.AddParsedSubObject(resultPanel)
        loadProgress = Me.__BuildControldivLoadMessage()
        parser.AddParsedSubObject(loadProgress)
        nameHeading = Me.__BuildControlname()
        parser.AddParsedSubObject(nameHeading)
        billNoHeading = Me.__BuildControlbillno()
        parser.AddParsedSubObject(billNoHeading)
        patientNoHeading = Me.__BuildControlptno()
        parser.AddParsedSubObject(patientNoHeading)
        billDateHeading = Me.__BuildControlbilldate()
        parser.AddParsedSubObject(billDateHeading)
        billTypeHeading = Me.__BuildControlbilltype()
        parser.AddParsedSubObject(billTypeHeading)
        netHeading = Me.__BuildControlnet()
        parser.AddParsedSubObject(netHeading)
        remarksArea = Me.__BuildControltxtCancelRemarks()
        parser.AddParsedSubObject(remarksArea)
        billNoField = Me.__BuildControlhdbillno()
        parser.AddParsedSubObject(billNoField)
        ' With a render delegate the children do not render by themselves. __RenderContent2 writes
        ' the markup around them and renders each one by its index.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent2))
    End Sub

    ''' <summary>
    ''' Writes the placeholder's markup and renders all fifteen children by index, in the order they
    ''' were added. Inserting or removing a child in __BuildControlContent2 shifts every later index
    ''' here.
    ''' </summary>
    Private Sub __RenderContent2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The slice at 19589 with length 821 ends at 20410, where the slice after the progress
        ' control begins.
        Me.WriteUTF8ResourceString(__w, 19589, 821, True)
        ' InvariantCulture keeps '/' as a literal slash, so the value is always dd/MM/yyyy. It
        ' lands inside a single-quoted attribute closed by the ' /> written next.
        __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
        __w.Write("' />" & vbCrLf & "        <input type=""hidden"" id=""txtDocScreen"" />" & vbCrLf & "        <input type=""hidden"" id=""hdnClose"" />" & vbCrLf & "        <input type=""hidden"" id=""hdnPfbSlNo"" />" & vbCrLf & "        <input type=""hidden"" id=""hdnScreen"" />      " & vbCrLf & "        ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("                " & vbCrLf & "        ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
        parameterContainer.Controls(3).RenderControl(__w)
        ' DivDashBoardOP holds the BILL SEARCH box: the filter panel (index 4) renders inside
        ' DivSearch and the results panel (index 5) inside DivContent.
        __w.Write(vbCrLf & "    </div>" & vbCrLf & "    <div id=""DivDashBoardOP"" class=""LGShadow HiddenSummary"" style=""height:466px;""> " & vbCrLf & "    <h1>BILL SEARCH</h1>" & vbCrLf & "    <div style=""width:100%;box-sizing:border-box;padding:3px;margin-top: -8px;"">" & vbCrLf & "    <div id=""DivSearch"" >    " & vbCrLf & "        ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "    </div>" & vbCrLf & "    </div>" & vbCrLf & "    <div id=""DivContent"" style=""height:466px;"">    " & vbCrLf & "      ")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "    </div>" & vbCrLf & "    </div>" & vbCrLf & "    ")
        parameterContainer.Controls(6).RenderControl(__w)
        ' The slice at 20410 with length 390 ends at 20800; it sits between the progress control
        ' and the name heading.
        Me.WriteUTF8ResourceString(__w, 20410, 390, True)
        parameterContainer.Controls(7).RenderControl(__w)
        ' Each value heading from index 8 to 12 follows a Label heading with its caption, and the
        ' remarks box at 13 follows the cancellation caption.
        __w.Write(vbCrLf & "        <h1 nowrap class=""Label"">" & vbCrLf & "            Bill #</h1>" & vbCrLf & "        ")
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write(vbCrLf & "        <h1 nowrap class=""Label"">" & vbCrLf & "            Patient ID</h1>" & vbCrLf & "        ")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & "        <h1 nowrap class=""Label"">" & vbCrLf & "            Bill Date</h1>" & vbCrLf & "        ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "        <h1 nowrap class=""Label"">" & vbCrLf & "            Bill Type</h1>" & vbCrLf & "        ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "        <h1 nowrap class=""Label"">" & vbCrLf & "            Net Amount</h1>" & vbCrLf & "        ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "        <h1 nowrap class=""Label"">" & vbCrLf & "            Reason of Cancellation</h1>" & vbCrLf & "        ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write("        " & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As billing_billingsearch_aspx)
        ' The master page is set before the content templates are added. Their names must match
        ' ContentPlaceHolder IDs in BillingHome.master, or the page fails when the master looks
        ' for them.
        __ctrl.MasterPageFile = "~/Billing/BillingHome.master"
        ' Called before any content is built, so the culture is in place for the whole tree.
        Me.InitializeCulture()
        Me.AddContentTemplate("MasterHead", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
        Me.AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource pointer has to be set before the tree is built, because the resource-based
        ' literals and both render delegates read from it.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so the form, query string and cookie values are checked
        ' when they are first read.
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1895629699
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Passes the request to the base page, which runs the page lifecycle.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
