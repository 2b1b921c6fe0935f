Option Strict Off
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls


Namespace ASP
''' <summary>
''' Builds the control tree of the kit-issue page on top of CSSD_CSSDKitIssue. It has an entry view
''' (DataDiv), with a repeater of kit rows and an entry footer, and a search view (DataDiv1), with a
''' repeater of issued kits. Fields such as ScriptManager1, RptKitDetails and hdnMode belong to the
''' base class and are assigned here as each control is built.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class cssd_cssdkitissue_aspx

    Inherits Global.CSSD_CSSDKitIssue

    ''' <summary>
    ''' Shared by every instance in the AppDomain. It starts False and becomes True at the end of
    ''' the first constructor run, so the resource and dependency setup below happens once rather
    ''' than once per request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource, which is loaded once in the constructor.
    ''' FrameworkInitialize passes it to SetStringResourcePointer, and every resource-based literal
    ''' in the tree reads its markup from it by offset and length.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the page's file-dependency list. It is built once from the two paths in the
    ''' constructor and attached to each new instance by AddWrappedFileDependencies in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs once for each page instance, and a new instance handles each request. It sets the
    ''' virtual path and timeout on every run, and it fills the three shared fields only on the
    ''' first run.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The base CSSD_CSSDKitIssue constructor runs first, so anything it sets up already exists
        ' before this class assigns its path or touches the shared fields.
        MyBase.New()
        ' Relative URLs on this page resolve from ~/CSSD/. So "../css/EMRStyle.css" means
        ' ~/css/EMRStyle.css, and "../Img/Edit.png" means ~/Img/Edit.png.
        Me.AppRelativeVirtualPath = "~/CSSD/CSSDKitIssue.aspx"
        ' The shared fields are filled by the first instance in the AppDomain. Later instances
        ' reuse the same string resource and dependency list.
        If Not __initialized Then
            ' ReadStringResource loads the single resource that holds all the long markup blocks.
            ' Every CreateResourceBasedLiteralControl offset in this class, from 0 up to the final
            ' block that ends at 20970, points into this one resource.
            __stringResource = Me.ReadStringResource()
            ' In Visual Basic the number in New String(1) is the upper bound, not the length. The
            ' array therefore has two slots, 0 and 1, which are exactly the slots filled on the
            ' next two lines.
            Dim dependencies As String() = New String(1) {}
            ' Slot 0 is the markup file. It uses the same app-relative path that the constructor
            ' assigns to AppRelativeVirtualPath.
            dependencies(0) = "~/CSSD/CSSDKitIssue.aspx"
            ' Slot 1 is the code-behind file. Listing it with the markup file makes both files
            ' dependencies of this page.
            dependencies(1) = "~/CSSD/CSSDKitIssue.aspx.vb"
            ' The wrapped object is what AddWrappedFileDependencies expects later. Storing the
            ' wrapped list in a shared field means the list is not rebuilt for every instance.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is set last, after both shared fields hold their values. Any later instance
            ' that sees True can therefore use __stringResource and __fileDependencies directly.
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30000000 is roughly 347 days. It is assigned on every
        ' construction, which means once per request.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False means handlers named like Page_Load are not wired by name. Page events must
    ''' be hooked up explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' Because the result is False, a base-class method such as Page_Load runs only if the
            ' base class attaches it to the event itself.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the first child of the head, a meta element that declares UTF-8 text/html content.
    ''' The head builder adds it before the title and the stylesheets.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim ctrl As HtmlMeta = New HtmlMeta()
        ' http-equiv is written as a raw attribute through IAttributeAccessor. It renders exactly
        ' as given, next to the content attribute set below.
        CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
        ctrl.Content = "text/html; charset=utf-8"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the title element. The head builder places it second, after the meta element.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim ctrl As HtmlTitle = New HtmlTitle()
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The text "Kit Issue" is added as a parsed literal child, so it renders as the inner text
        ' of the title element and not as an attribute.
        parser.AddParsedSubObject(New LiteralControl("Kit Issue"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the first stylesheet link. Per the type's order comment, a rule in any stylesheet
    ''' added after this one overrides an equally specific rule here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        ' The Href is relative to the page folder set in the constructor, so it points at the css
        ' folder one level above CSSD.
        ctrl.Href = "../css/EMRStyle.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the second stylesheet link, with the same shape as the first: a relative Href plus
    ''' raw rel and type attributes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        ctrl.Href = "../css/EMRPatientRecord.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the third stylesheet link. It renders after the record stylesheet and before the
    ''' jQuery UI theme.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        ctrl.Href = "../css/NSStyle.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the jQuery UI theme link. It is the only link that sets rel but no type attribute.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        ' The theme file is one level above the page folder, under jqueryui/css/cupertino, and is
        ' resolved the same way as the other relative hrefs.
        ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return ctrl
    End Function

    ''' <summary>
    ''' The head's children render in the order added. Among these stylesheets, a later one wins a
    ''' rule of equal specificity, so the jQuery UI theme comes last.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        ' HtmlHead is created with the tag name "head", so it renders as the page's head element.
        ' It also becomes the head the page sees for anything it or its base adds later.
        Dim ctrl As HtmlHead = New HtmlHead("head")
        ' The meta element is built before the parser is taken, but it is added as the first child
        ' just below, so it still renders first.
        Dim meta As HtmlMeta = Me.__BuildControl__control3()
        Dim title As HtmlTitle
        Dim styleLink As HtmlLink, recordLink As HtmlLink, nsLink As HtmlLink, jqueryLink As HtmlLink
        ' AddParsedSubObject appends each child in call order. The order of these calls is
        ' therefore the order of the elements inside the rendered head.
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(meta)
        title = Me.__BuildControl__control4()
        parser.AddParsedSubObject(title)
        styleLink = Me.__BuildControl__control5()
        parser.AddParsedSubObject(styleLink)
        recordLink = Me.__BuildControl__control6()
        parser.AddParsedSubObject(recordLink)
        nsLink = Me.__BuildControl__control7()
        parser.AddParsedSubObject(nsLink)
        jqueryLink = Me.__BuildControl__control8()
        parser.AddParsedSubObject(jqueryLink)
        ' Resource literals take an offset and a length, and the blocks follow one another with no
        ' gap. This one covers 0 to 12335. The header template's block starts at 12335 and runs
        ' 1384 characters to 13719. DataDiv's first block then starts at 13719. If any block's
        ' length changes, every later offset moves.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 12335, True))
        ' The head returned here is added to the page between the html opening literal and the
        ' body literal in __BuildControlTree.
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the page's single ScriptManager. It assigns the instance to the base-class field
    ''' ScriptManager1 before setting the ID, so code in the base class sees the same object that
    ''' goes into the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As ScriptManager = New ScriptManager()
        ' Assigning the field here is the only link between ScriptManager1 and this instance. If
        ' this line were removed, the base class would see Nothing.
        ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills one instance of UpdateProgress1's progress template. UpdateProgress calls this method
    ''' whenever it instantiates the template, passing the container to fill.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The divLoadStatus div is static markup with no runat or ID, so no server code can reach
        ' it. Styling through the divLoadStatus class is all that controls its look.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' Creates UpdateProgress1 and stores it in the base-class field of the same name. Only its
    ''' progress template and ID are set here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdateProgress1() As UpdateProgress
        Dim ctrl As UpdateProgress = New UpdateProgress()
        UpdateProgress1 = ctrl
        ' UpdateProgress1 names no AssociatedUpdatePanelID, so its template shows during any
        ' asynchronous postback on the page.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
        ' The ID is set after the template is attached. Neither depends on the other, because the
        ' template is only instantiated later by UpdateProgress.
        ctrl.ID = "UpdateProgress1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidtxtOutlet, one of two hidden inputs that form1 places outside UpdatePanel1. The
    ''' instance is kept in the base-class field hidtxtOutlet.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidtxtOutlet() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidtxtOutlet = ctrl
        ' HtmlInputHidden already renders type hidden. Setting the attribute again writes the same
        ' value and does not change the element.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidtxtOutlet"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidtxtKitName, the second hidden input outside UpdatePanel1. It is built the same
    ''' way as hidtxtOutlet and stored in its base-class field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidtxtKitName() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidtxtKitName = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidtxtKitName"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txtfromoutlet, the first input in the entry view's header area. DataDiv adds it
    ''' right after its first resource block.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtfromoutlet() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtfromoutlet = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtfromoutlet"
        ' A readonly input still posts its value, unlike a disabled one, so txtfromoutlet reaches
        ' the server on postback.
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        ' The style fixes the box at 75% of its cell, the same width used for txttooutlet,
        ' txtOutletTo and the two issue-date boxes.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidFrmOutCode. It sits next to txtfromoutlet in the same cell and is stored in a
    ''' base-class field so the code-behind can read it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidFrmOutCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidFrmOutCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFrmOutCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidOucStock. It is the second hidden input in the from-outlet cell, after
    ''' hidFrmOutCode, and is kept in a base-class field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidOucStock() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidOucStock = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOucStock"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txttooutlet, the editable outlet box in the entry view. Unlike txtfromoutlet it is
    ''' not readonly.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxttooutlet() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txttooutlet = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txttooutlet"
        ' autocomplete off stops the browser from offering its own saved entries over the box. The
        ' Mandatory class is a styling hook set as a raw class attribute.
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates hidToOutCode. It follows txttooutlet in the Outlet To cell, in the same
    ''' text-plus-hidden-value layout as the from-outlet cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidToOutCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidToOutCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidToOutCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates txtentdate. It has no style, class or readonly attribute, so it keeps the browser's
    ''' default width, unlike the two outlet boxes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtentdate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtentdate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtentdate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills RptKitDetails' header template with one static resource block. The header therefore
    ''' contains no server controls and nothing in it is bound or posted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The block starts at 12335 because the head's block covers 0 to 12335. Its 1384
        ' characters end at 13719, which is where DataDiv's first block begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12335, 1384, True))
    End Sub

    ''' <summary>
    ''' Builds the first literal of each kit row. Static string 0 opens the row and the row-number
    ''' cell, and the bound slot receives the number when the item binds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As DataBoundLiteralControl
        ' A DataBoundLiteralControl with 2 static strings and 1 bound string renders in the order
        ' static 0, bound 0, static 1. Here the bound string is the row number.
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' Static string 0 carries the tr opening tag and the first cell's 1% width, so every kit
        ' row starts here.
        ctrl.SetStaticString(0, vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""width: 1%;"">" & vbCrLf & "                                ")
        ' Static string 1 is only the whitespace between the row number and hidSlno, which the
        ' item template adds right after this literal.
        ctrl.SetStaticString(1, vbCrLf & "                                ")
        ' The handler fills bound slot 0 only when the RepeaterItem is data-bound. If the repeater
        ' is rebuilt from view state without binding, nothing is filled here.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control13
        Return ctrl
    End Function

    ''' <summary>
    ''' Public, with the event-handler signature that AddHandler in the builder above needs. sender
    ''' is always the literal that raised DataBinding.
    ''' </summary>
    Public Sub __DataBind__control13(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        ' BindingContainer is the RepeaterItem that holds the literal. The cast would fail with
        ' InvalidCastException if this literal were used outside a repeater item.
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Row numbers are 1-based: ItemIndex 0 shows "1". They follow the current order of the
        ' data source, so they shift when rows are removed and the repeater is rebound.
        target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds hidSlno for one kit row. Each RepeaterItem gets its own instance, because the item
    ''' template runs this builder once per row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ' hidSlno repeats in every row. Its rendered name is prefixed by the repeater's and the
        ' item's IDs, which keeps the rows apart on postback.
        ctrl.ID = "hidSlno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control14
        Return ctrl
    End Function

    ''' <summary>
    ''' Sets hidSlno.Value from the item's position. It uses the same ItemIndex + 1 rule as the
    ''' visible number cell, so the two always agree for a given binding.
    ''' </summary>
    Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' hidSlno carries the same 1-based number as the visible cell, so the number is posted
        ' with the row.
        target.Value = System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the kit-name cell literal. Static string 0 closes the number cell and opens a 31%
    ''' cell, and the bound slot holds KitName.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ' This static string ends the previous cell. The </td> belongs to the cell opened in
        ' control13's static string 0.
        ctrl.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 31%;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                 ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control15
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the kit-name slot with the row's KitName, converted under the current culture.
    ''' </summary>
    Public Sub __DataBind__control15(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' DataItem is indexed by column name at run time, which Option Strict Off allows. The
        ' source bound to RptKitDetails must supply KitName, KitCode, Qty, Batch, ExpDate, BQty,
        ' DocDt, DocType, DocNo, ItcSlno, Saved, Removed, Edited and ItemSlno, or binding fails.
        ' Convert.ToString turns DBNull and Nothing into an empty string.
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("KitName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds hidKitCode for one row. It is added right after the kit-name literal, inside the same
    ''' cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hidKitCode"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control16
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the row's KitCode into hidKitCode. An empty KitCode, or a DBNull one, posts as an
    ''' empty value.
    ''' </summary>
    Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' KitName is both shown and posted in hidKitName, while KitCode is only posted.
        target.Value = System.Convert.ToString(Container.DataItem("KitCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidKitName for one row. The item template adds it after a whitespace literal that
    ''' follows hidKitCode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hidKitName"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control17
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies KitName into the hidden value. It reads the same column as the visible cell in
    ''' control15.
    ''' </summary>
    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("KitName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the quantity cell literal. Static string 0 closes the kit-name cell and opens an 8%
    ''' right-aligned cell, whose content the bound slot fills with Qty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 8%;text-align:right;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                 ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control18
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the quantity slot with Qty, formatted by Convert.ToString under the current culture. A
    ''' decimal Qty therefore shows that culture's decimal separator.
    ''' </summary>
    Public Sub __DataBind__control18(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Qty"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds hidQty for one row. It is added directly after the quantity literal, inside the
    ''' quantity cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hidQty"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control19
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies Qty into the hidden value using the same current-culture conversion as the visible
    ''' cell, so both show the same text.
    ''' </summary>
    Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Qty is shown in the cell and also posted through hidQty.
        target.Value = System.Convert.ToString(Container.DataItem("Qty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the batch cell literal. Its 31% width and 46px left padding match the batch cell in
    ''' the footer entry row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 31%;padding-left:46px;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                 ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control20
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the batch slot with the row's Batch column.
    ''' </summary>
    Public Sub __DataBind__control20(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Batch"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds hidBatchCode for one row. It opens the run of hidden fields that the item template
    ''' places in the batch cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        ctrl.ID = "hidBatchCode"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control21
        Return ctrl
    End Function

    ''' <summary>
    ''' Posts the batch value with the row. It reads the same column as the visible batch cell.
    ''' </summary>
    Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' hidBatchCode takes the Batch column, the same value shown in the batch cell. No separate
        ' code column is used.
        target.Value = System.Convert.ToString(Container.DataItem("Batch"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidExpDate for one row. The expiry date is never shown in the kit grid and is carried
    ''' only in this hidden field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExpDate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control22
        Return ctrl
    End Function

    ''' <summary>
    ''' If ExpDate holds a DateTime, Convert.ToString with CurrentCulture writes it in that
    ''' culture's general date-and-time format. The posted text therefore depends on the request's
    ''' culture.
    ''' </summary>
    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("ExpDate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the item-level hidBQty. The footer has its own hidBQty in a separate naming
    ''' container, so the two do not clash.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBQty"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control23
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies BQty into the row's hidden field with the same current-culture conversion used by the
    ''' other row fields.
    ''' </summary>
    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("BQty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidDocDt for one row. It sits in the batch cell between hidBQty and hidDocType.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDocDt"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control24
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies DocDt into the hidden value. If DocDt is a DateTime, its text follows the current
    ''' culture's general format, in the same way as ExpDate.
    ''' </summary>
    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DocDt"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidDocType for one row, which is posted with the row but not shown.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDocType"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control25
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies DocType into the hidden value. A DBNull value becomes an empty string.
    ''' </summary>
    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DocType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidDocNo for one row. The item template places it after hidDocType.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDocNo"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies DocNo into the hidden value, converted under the current culture.
    ''' </summary>
    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DocNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidItcSlno for one row. It is the last document-detail field before the three status
    ''' fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItcSlno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies ItcSlno into the hidden value. This is a column of the source and is separate from
    ''' the displayed row number.
    ''' </summary>
    Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("ItcSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidSaved, the first of three row-status hidden fields. The status fields sit at the
    ''' end of the batch cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSaved"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control28
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the Saved column into the hidden value. Whatever form the column takes, such as a
    ''' flag or text, it posts back as its current-culture string.
    ''' </summary>
    Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("Saved"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidRemoved, the second row-status field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRemoved"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control29
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies Removed into the hidden value, so the row's removed state travels back to the server
    ''' with the other row fields.
    ''' </summary>
    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("Removed"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidEdited, the third row-status field and the last hidden input in the batch cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidEdited"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control30
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies Edited into the hidden value in the same way as Saved and Removed.
    ''' </summary>
    Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("Edited"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the row's edit button. It is an ImageButton whose click posts back with the command
    ''' set here and the argument filled at binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ' Setting TemplateControl to the page makes relative URLs such as "../Img/Edit.png"
        ' resolve from the page's folder.
        ctrl.TemplateControl = Me
        ' ApplyStyleSheetSkin runs before the properties below, so the values set here override
        ' any StyleSheetTheme skin.
        ctrl.ApplyStyleSheetSkin(Me)
        ' Resolved from the page folder, this points at Edit.png in the Img folder one level above
        ' CSSD.
        ctrl.ImageUrl = "../Img/Edit.png"
        ' HTML attribute names are case-insensitive, so the capital S in Style still applies the
        ' padding in the browser.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        ' CommandName is what the repeater's ItemCommand handler sees. The handler must compare
        ' against exactly "EditRow", because the comparison is plain string matching.
        ctrl.CommandName = "EditRow"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "imgEdit"
        ctrl.ToolTip = "Edit Item"
        ' The binding handler fills CommandArgument. An edit button rebuilt from view state
        ' without a fresh binding keeps the argument it had before.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control31
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the edit button's CommandArgument from ItemSlno when the row binds.
    ''' </summary>
    Public Sub __DataBinding__control31(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As ImageButton = CType(sender, ImageButton)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Clicking raises the repeater's ItemCommand with CommandName "EditRow" and this row's
        ' ItemSlno as the argument. ItemSlno is separate from the displayed number, so renumbering
        ' does not change it.
        target.CommandArgument = System.Convert.ToString(Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the row's delete button, which is rendered in its own 3% cell after the edit button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgDelete"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear")
        ' The style string contains a line break. CSS treats it as ordinary whitespace between
        ' declarations, so padding, top and cursor all still apply.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;top:2px;" & vbCrLf & "                                    cursor: pointer;")
        ctrl.CssClass = "NewButton"
        ctrl.ImageUrl = "../Img/Clear.png"
        ctrl.ToolTip = "Delete Row"
        ' "DeleteRow" is the command name that ItemCommand receives when this button is clicked.
        ctrl.CommandName = "DeleteRow"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control32
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the delete button's CommandArgument from ItemSlno when the row binds.
    ''' </summary>
    Public Sub __DataBinding__control32(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As ImageButton = CType(sender, ImageButton)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Delete works the same way as edit, using CommandName "DeleteRow" and the row's ItemSlno.
        target.CommandArgument = System.Convert.ToString(Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds one kit row per data item. Each RepeaterItem is a naming container, so hidSlno,
    ''' hidKitCode and the other IDs repeat in every row without clashing. These controls are not
    ''' stored in page fields, so code reaches them per item, for example through FindControl on the
    ''' RepeaterItem.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(ByVal __ctrl As Control)
        ' The row literal is built first because its static string 0 opens the tr and the first
        ' cell. Every control added after it renders inside that row.
        Dim slnoLiteral As DataBoundLiteralControl = Me.__BuildControl__control13()
        Dim hidExpDate As HtmlInputHidden, hidBQty As HtmlInputHidden, hidDocDt As HtmlInputHidden, hidDocType As HtmlInputHidden, hidDocNo As HtmlInputHidden, hidItcSlno As HtmlInputHidden, hidSaved As HtmlInputHidden, hidRemoved As HtmlInputHidden, hidEdited As HtmlInputHidden
        Dim imgEdit As ImageButton
        Dim hidSlno As HtmlInputHidden
        Dim imgDelete As ImageButton
        Dim kitNameLiteral As DataBoundLiteralControl
        Dim hidKitCode As HtmlInputHidden, hidKitName As HtmlInputHidden
        Dim qtyLiteral As DataBoundLiteralControl
        Dim hidQty As HtmlInputHidden
        Dim batchLiteral As DataBoundLiteralControl
        Dim hidBatchCode As HtmlInputHidden
        ' Each call to this builder fills one RepeaterItem. __ctrl is that item, and children
        ' added here become children of the item.
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(slnoLiteral)
        hidSlno = Me.__BuildControl__control14()
        parser.AddParsedSubObject(hidSlno)
        kitNameLiteral = Me.__BuildControl__control15()
        parser.AddParsedSubObject(kitNameLiteral)
        hidKitCode = Me.__BuildControl__control16()
        parser.AddParsedSubObject(hidKitCode)
        ' Whitespace literals between the hidden inputs only reproduce the markup layout. They
        ' render as spaces and add no behavior.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 "))
        hidKitName = Me.__BuildControl__control17()
        parser.AddParsedSubObject(hidKitName)
        qtyLiteral = Me.__BuildControl__control18()
        parser.AddParsedSubObject(qtyLiteral)
        hidQty = Me.__BuildControl__control19()
        parser.AddParsedSubObject(hidQty)
        batchLiteral = Me.__BuildControl__control20()
        parser.AddParsedSubObject(batchLiteral)
        hidBatchCode = Me.__BuildControl__control21()
        parser.AddParsedSubObject(hidBatchCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 "))
        ' From here to hidEdited, every hidden field goes into the batch cell. That cell therefore
        ' carries all the per-row details that post back without being shown.
        hidExpDate = Me.__BuildControl__control22()
        parser.AddParsedSubObject(hidExpDate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBQty = Me.__BuildControl__control23()
        parser.AddParsedSubObject(hidBQty)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidDocDt = Me.__BuildControl__control24()
        parser.AddParsedSubObject(hidDocDt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidDocType = Me.__BuildControl__control25()
        parser.AddParsedSubObject(hidDocType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidDocNo = Me.__BuildControl__control26()
        parser.AddParsedSubObject(hidDocNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     "))
        hidItcSlno = Me.__BuildControl__control27()
        parser.AddParsedSubObject(hidItcSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                      "))
        hidSaved = Me.__BuildControl__control28()
        parser.AddParsedSubObject(hidSaved)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        hidRemoved = Me.__BuildControl__control29()
        parser.AddParsedSubObject(hidRemoved)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        hidEdited = Me.__BuildControl__control30()
        parser.AddParsedSubObject(hidEdited)
        ' Closes the batch cell and opens the 3% cell that holds the edit button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 3%;"">" & vbCrLf & "                               "))
        imgEdit = Me.__BuildControl__control31()
        parser.AddParsedSubObject(imgEdit)
        ' Closes the edit cell and opens a second 3% cell for the delete button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 3%;"">" & vbCrLf & "                               "))
        imgDelete = Me.__BuildControl__control32()
        parser.AddParsedSubObject(imgDelete)
        ' Closes the delete cell and the row. The next item, or the footer, starts with its own
        ' tr.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            " & vbCrLf & "                        </tr>" & vbCrLf & "                    "))
    End Sub

    ''' <summary>
    ''' Builds the footer's kit-name entry box. It has the Mandatory class and is 90% wide within
    ''' its 31% cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "TxtKitName"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        ' data-class is a plain data attribute that client script can select on. No server code in
        ' this class reads it.
        CType(ctrl, IAttributeAccessor).SetAttribute("data-class", "clskitname")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidFootKitCode, the footer's counterpart to the row-level hidKitCode. It is placed
    ''' right after TxtKitName.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFootKitCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the footer's quantity box. It is right-aligned to match the right-aligned quantity
    ''' column of the item rows.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "TxtQty"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 97%;text-align:right;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the footer's batch entry box. The trailing space in its class value still yields the
    ''' single class Mandatory.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "TxtBatchList"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory ")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        ' clsBatch is another data attribute for client script, parallel to clskitname on
        ' TxtKitName.
        CType(ctrl, IAttributeAccessor).SetAttribute("data-class", "clsBatch")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidBExpDate, the footer's expiry-date holder. It is the first of the hidden
    ''' batch-detail fields after TxtBatchList.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBExpDate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the footer's hidBQty. Its ID matches the item template's hidBQty, but it sits in the
    ''' footer's naming container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBQty"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidBDocDt, the footer's counterpart to the row's hidDocDt.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBDocDt"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidBDocType, the footer's counterpart to the row's hidDocType.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBDocType"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidBDocNo, the footer's counterpart to the row's hidDocNo.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBDocNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidBItcslno. Its ID uses a lower-case s, unlike the row's hidItcSlno, so any code
    ''' looking it up must use this exact casing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control43() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidBItcslno"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the footer's add button, which sits in its own 3% cell after the batch cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ' OK.png is resolved from the page folder in the same way as the row button images.
        ctrl.ImageUrl = "../Img/OK.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 3px")
        ' AddRow reaches the repeater's ItemCommand like the row buttons do, but it has no
        ' CommandArgument.
        ctrl.CommandName = "AddRow"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "imgAdd"
        ctrl.ToolTip = "Add Item"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidFootItemSlno. It shares the last footer cell with imgclear, not the add button's
    ''' cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFootItemSlno"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the footer's clear button, which uses the same Clear.png image as the row delete
    ''' button but a different command.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/Clear.png"
        ' Here the style is on one line, unlike the row delete button, but it holds the same
        ' padding, top and cursor declarations.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;top:2px; cursor: pointer;")
        ' ClearItem also arrives through ItemCommand with no CommandArgument.
        ctrl.CommandName = "ClearItem"
        ctrl.CssClass = "NewButton"
        ctrl.ID = "imgclear"
        ctrl.ToolTip = "Clear Item"
        Return ctrl
    End Function

    ''' <summary>
    ''' The footer is the entry line for a new row. It holds TxtKitName, hidFootKitCode, TxtQty,
    ''' TxtBatchList and the hidden batch details, plus the AddRow and ClearItem buttons. None of
    ''' its controls bind data, so their values come only from the post or from code. It reuses the
    ''' ID hidBQty from the item template, which is allowed because the footer is a separate naming
    ''' container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control33(ByVal __ctrl As Control)
        ' Fills the single footer instance. The repeater calls this once per binding or rebuild,
        ' after the header and all items.
        Dim txtKitName As HtmlInputText
        Dim hidBItcslno As HtmlInputHidden
        Dim imgAdd As ImageButton
        Dim hidFootItemSlno As HtmlInputHidden
        Dim imgclear As ImageButton
        Dim hidFootKitCode As HtmlInputHidden
        Dim txtQty As HtmlInputText, txtBatchList As HtmlInputText
        Dim hidBExpDate As HtmlInputHidden, hidBQty As HtmlInputHidden, hidBDocDt As HtmlInputHidden, hidBDocType As HtmlInputHidden, hidBDocNo As HtmlInputHidden
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The footer row starts with an empty 1% cell. That cell lines up with the row-number
        ' column of the items, so the footer has no number.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <tr >" & vbCrLf & "                            <td style=""width: 1%;"">" & vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 31%;"">" & vbCrLf & "                                "))
        txtKitName = Me.__BuildControl__control34()
        parser.AddParsedSubObject(txtKitName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        hidFootKitCode = Me.__BuildControl__control35()
        parser.AddParsedSubObject(hidFootKitCode)
        ' The footer's quantity cell is 31% wide, while the item rows give quantity 8%. The two
        ' rows state different widths for that column.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 31%;"">" & vbCrLf & "                                "))
        txtQty = Me.__BuildControl__control36()
        parser.AddParsedSubObject(txtQty)
        ' Opens the footer's batch cell with the same 31% width and 46px left padding as the item
        ' rows' batch cell.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 31%;padding-left:46px;"">" & vbCrLf & "                                "))
        txtBatchList = Me.__BuildControl__control37()
        parser.AddParsedSubObject(txtBatchList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBExpDate = Me.__BuildControl__control38()
        parser.AddParsedSubObject(hidBExpDate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBQty = Me.__BuildControl__control39()
        parser.AddParsedSubObject(hidBQty)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBDocDt = Me.__BuildControl__control40()
        parser.AddParsedSubObject(hidBDocDt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBDocType = Me.__BuildControl__control41()
        parser.AddParsedSubObject(hidBDocType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBDocNo = Me.__BuildControl__control42()
        parser.AddParsedSubObject(hidBDocNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidBItcslno = Me.__BuildControl__control43()
        parser.AddParsedSubObject(hidBItcslno)
        ' Closes the batch cell and opens the cell for imgAdd, which matches the item rows'
        ' edit-button column.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                   " & vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 3%;"">" & vbCrLf & "                                "))
        imgAdd = Me.__BuildControl__control44()
        parser.AddParsedSubObject(imgAdd)
        ' Closes the add cell and opens the last cell, which holds hidFootItemSlno and imgclear,
        ' matching the delete column of the items.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 3%;"">" & vbCrLf & "                                "))
        hidFootItemSlno = Me.__BuildControl__control45()
        parser.AddParsedSubObject(hidFootItemSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        imgclear = Me.__BuildControl__control46()
        parser.AddParsedSubObject(imgclear)
        ' This literal closes the table, so the footer must render for the table markup to be
        ' complete. A Repeater bound to an empty source still creates its header and footer.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            " & vbCrLf & "                        </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    "))
    End Sub

    ''' <summary>
    ''' Creates RptKitDetails and stores it in the base-class field. The templates are only stored
    ''' here; the repeater builds the header once, an item per data row and the footer once when it
    ''' binds or is restored.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRptKitDetails() As Repeater
        Dim ctrl As Repeater = New Repeater()
        RptKitDetails = ctrl
        ' The header template builder is control11, which adds the resource block from 12335.
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11))
        ' The item template builder is control12, which builds one kit row with its literals,
        ' hidden fields and two buttons.
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12))
        ' The footer template builder is control33, which builds the entry row and ends with the
        ' closing table tag.
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control33))
        ctrl.ID = "RptKitDetails"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the entry view's container div and stores it in DataDiv. It stays visible by default,
    ''' unlike DataDiv1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDataDiv() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        DataDiv = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        ctrl.ID = "DataDiv"
        ' box-sizing border-box keeps the 2px padding inside the 99.5% width, so the div does not
        ' grow past its parent.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: Black; width: 99.5%; padding: 2px; height:100%;box-sizing: border-box;")
        Dim fromOutlet As HtmlInputText
        Dim frmOutCode As HtmlInputHidden, oucStock As HtmlInputHidden
        Dim toOutlet As HtmlInputText
        Dim toOutCode As HtmlInputHidden
        Dim entDate As HtmlInputText
        Dim kitDetails As Repeater
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' These three blocks continue that chain: 13719 + 652 = 14371, 14371 + 964 = 15335, and
        ' 15335 + 395 = 15730. 15730 is where RepeaterIssuedKit's header begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13719, 652, True))
        ' txtfromoutlet follows the first resource block directly, so that block ends with the
        ' markup that opens its cell.
        fromOutlet = Me.__BuildControltxtfromoutlet()
        parser.AddParsedSubObject(fromOutlet)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        frmOutCode = Me.__BuildControlhidFrmOutCode()
        parser.AddParsedSubObject(frmOutCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        oucStock = Me.__BuildControlhidOucStock()
        parser.AddParsedSubObject(oucStock)
        ' This literal closes the from-outlet cell and opens the Outlet To cell at 26% width.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                     " & vbCrLf & "                                    <td style=""box-sizing:border-box;width:26%"">   Outlet  To" & vbCrLf & "                                          "))
        toOutlet = Me.__BuildControltxttooutlet()
        parser.AddParsedSubObject(toOutlet)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        toOutCode = Me.__BuildControlhidToOutCode()
        parser.AddParsedSubObject(toOutCode)
        ' Closes the Outlet To cell and opens the 25% Date cell that holds txtentdate.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                              " & vbCrLf & "                                                  <td style=""box-sizing:border-box;width:25%"">     Date           "))
        entDate = Me.__BuildControltxtentdate()
        parser.AddParsedSubObject(entDate)
        ' This block sits between txtentdate and the kit grid. Its 964 characters run from 14371
        ' to 15335.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14371, 964, True))
        kitDetails = Me.__BuildControlRptKitDetails()
        ' The repeater goes between two resource blocks. The block before it opens the surrounding
        ' markup and the block after it closes that markup.
        parser.AddParsedSubObject(kitDetails)
        ' The last block of DataDiv ends at 15730, the exact start of RepeaterIssuedKit's header
        ' block.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15335, 395, True))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the search view's outlet box. It has no Mandatory class, unlike txttooutlet in the
    ''' entry view.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtOutletTo() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtOutletTo = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtOutletTo"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidOutletCode, which sits next to txtOutletTo in the same cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidOutletCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidOutletCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOutletCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the search view's start-date box, 75% wide in its cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtIssueDateFrm() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtIssueDateFrm = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtIssueDateFrm"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the search view's end-date box. It has the same width as the start-date box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtIssueDateTo() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtIssueDateTo = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtIssueDateTo"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the search view's kit-name box. It has autocomplete off but no style, so its width is
    ''' the browser default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtIssueKitName() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtIssueKitName = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtIssueKitName"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hidtxtKitnameCode, which follows txtIssueKitName in the same cell and is stored in a
    ''' base-class field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidtxtKitnameCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidtxtKitnameCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidtxtKitnameCode"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the search view's batch box. A resource block sits between it and the kit-name cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtBatchName() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtBatchName = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtBatchName"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds BtnSearch as an HtmlButton, so it renders as a button element whose content is the
    ''' literal added below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnSearch() As HtmlButton
        Dim ctrl As HtmlButton = New HtmlButton()
        BtnSearch = ctrl
        ctrl.ID = "BtnSearch"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "R")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "search")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 0px; margin-left: 24px;")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The underlined S in the label and the Alt+R text differ from the accesskey R set above.
        ' The visible hint and the real shortcut key do not match.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           <u>S</u>earch [Alt+R]"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control47(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The header block runs from 15730 for 1920 characters, ending at 17650, which is exactly
        ' where DataDiv1's first block starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15730, 1920, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As DataBoundLiteralControl
        ' Nine static strings alternate with eight bound values: static 0, value 0, static 1, and
        ' so on up to value 7 and static 8. This gives eight cells per issued-kit row.
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(9, 8)
        ' The page is set as TemplateControl before the strings are set. Only the data-binding
        ' handler depends on it afterwards, through the binding container.
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                        <tr>" & vbCrLf & "                            <td style=""width: 2%;text-align:left;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(1, vbCrLf & "                             " & vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 5%;text-align:left;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(2, vbCrLf & "                                " & vbCrLf & "                            </td>" & vbCrLf & "                               <td style=""width: 10%;text-align:left;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(3, vbCrLf & "                                 </td>" & vbCrLf & "                            <td style=""width: 10%;text-align:left;"">" & vbCrLf & "                             " & vbCrLf & "                                    ")
        ctrl.SetStaticString(4, " " & vbCrLf & "                             " & vbCrLf & "                            </td>" & vbCrLf & "                         " & vbCrLf & "                             <td style=""width: 10%;text-align:left;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(5, vbCrLf & "                                 </td>" & vbCrLf & "                              <td style=""width: 10%;text-align:left;"">" & vbCrLf & "                             " & vbCrLf & "                                   ")
        ctrl.SetStaticString(6, " " & vbCrLf & "                                 </td>" & vbCrLf & "                              <td style=""width: 10%;text-align:left;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(7, vbCrLf & "                                 </td>" & vbCrLf & "                             <td style=""width: 10%;text-align:left;"">" & vbCrLf & "                                ")
        ctrl.SetStaticString(8, vbCrLf & "                                 </td>" & vbCrLf & "                           " & vbCrLf & "                            " & vbCrLf & "                        </tr>" & vbCrLf & "                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control49
        Return ctrl
    End Function

    Public Sub __DataBind__control49(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Slot 0 is the 1-based row number. For example, the third issued kit has ItemIndex 2 and
        ' shows 3.
        target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
        ' The source bound to RepeaterIssuedKit must supply IM_NO, OUC_DESC, IMD_DATE, ITC_DESC,
        ' ITD_EXPDATE, IDN_QTY and ITC_BATCHNO by name. DBNull values print as empty text.
        target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("IM_NO"), System.Globalization.CultureInfo.CurrentCulture))
        ' Slot 2 is the outlet description, shown in the 10% cell opened by static string 2.
        target.SetDataBoundString(2, System.Convert.ToString(Container.DataItem("OUC_DESC"), System.Globalization.CultureInfo.CurrentCulture))
        ' DataBinder.Eval formats with the current culture, so the "/" in "dd/MM/yyyy" becomes
        ' that culture's date separator. Under a culture that uses ".", the 5th of March starts
        ' "05.03". A DBNull date gives an empty string.
        target.SetDataBoundString(3, System.Convert.ToString(DataBinder.Eval(Container.DataItem, "IMD_DATE", "{0:dd/MM/yyyy}"), System.Globalization.CultureInfo.CurrentCulture))
        ' Slot 4 is the kit description. The whitespace in static string 4 ends the previous cell
        ' and opens this one.
        target.SetDataBoundString(4, System.Convert.ToString(Container.DataItem("ITC_DESC"), System.Globalization.CultureInfo.CurrentCulture))
        ' The expiry date follows the same culture-dependent format as the issue date.
        target.SetDataBoundString(5, System.Convert.ToString(DataBinder.Eval(Container.DataItem, "ITD_EXPDATE", "{0:dd/MM/yyyy}"), System.Globalization.CultureInfo.CurrentCulture))
        ' Slot 6 is the issued quantity, shown with no alignment override, unlike the
        ' right-aligned quantity column of the kit grid.
        target.SetDataBoundString(6, System.Convert.ToString(Container.DataItem("IDN_QTY"), System.Globalization.CultureInfo.CurrentCulture))
        ' Slot 7 is the batch number, the last bound value. Static string 8 then closes the cell
        ' and the row.
        target.SetDataBoundString(7, System.Convert.ToString(Container.DataItem("ITC_BATCHNO"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Fills each issued-kit row with one data-bound literal. The rows hold no inputs or buttons,
    ''' so nothing per row posts back.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control48(ByVal __ctrl As Control)
        Dim itemLiteral As DataBoundLiteralControl = Me.__BuildControl__control49()
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(itemLiteral)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRepeaterIssuedKit() As Repeater
        Dim ctrl As Repeater = New Repeater()
        ' Assigns the base-class field before the templates are set, so the field holds this
        ' instance even before its ID is set.
        RepeaterIssuedKit = ctrl
        ' RepeaterIssuedKit has a header and an item template but no footer. Its header markup is
        ' the resource block from 15730, 1920 characters long.
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control47))
        ' Each data row instantiates control48, which adds the single eight-cell literal built by
        ' control49.
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control48))
        ctrl.ID = "RepeaterIssuedKit"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDataDiv1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ' DataDiv1 is stored in its base-class field. Code there must set Visible to True before
        ' the search view renders at all.
        DataDiv1 = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        ctrl.ID = "DataDiv1"
        ' This style string is the same one DataDiv uses, so both views take up the same box when
        ' shown.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: Black; width: 99.5%; padding: 2px; height:100%;box-sizing: border-box;")
        ' DataDiv1 starts with Visible set to False, so neither the div nor any child is rendered.
        ' Client script cannot find txtOutletTo, the date boxes, BtnSearch or RepeaterIssuedKit
        ' until the server makes the div visible. The server-side controls still exist and keep
        ' view state meanwhile.
        ctrl.Visible = False
        Dim outletTo As HtmlInputText
        Dim outletCode As HtmlInputHidden
        Dim issueDateFrm As HtmlInputText, issueDateTo As HtmlInputText, issueKitName As HtmlInputText
        Dim kitnameCode As HtmlInputHidden
        Dim batchName As HtmlInputText
        Dim searchButton As HtmlButton
        Dim issuedKit As Repeater
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' DataDiv1's blocks carry the chain on: 17650 + 646 = 18296, 18296 + 359 = 18655, 18655 +
        ' 941 = 19596, and 19596 + 400 = 19996. The panel content starts at 19996 and the form
        ' text at 20303.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17650, 646, True))
        ' txtOutletTo follows DataDiv1's first block, which runs from 17650 for 646 characters.
        outletTo = Me.__BuildControltxtOutletTo()
        parser.AddParsedSubObject(outletTo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          "))
        outletCode = Me.__BuildControlhidOutletCode()
        parser.AddParsedSubObject(outletCode)
        ' Closes the outlet cell and adds a static Date From label cell, then opens the cell for
        ' txtIssueDateFrm.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                     " & vbCrLf & "                                       <td style=""white-space:nowrap;"" >Date From </td>" & vbCrLf & "                                                <td > " & vbCrLf & "                                          "))
        issueDateFrm = Me.__BuildControltxtIssueDateFrm()
        parser.AddParsedSubObject(issueDateFrm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         </td>" & vbCrLf & vbCrLf & "                                               <td style=""white-space:nowrap;"" > Date To </td>" & vbCrLf & "                                                <td > " & vbCrLf & "                                          "))
        issueDateTo = Me.__BuildControltxtIssueDateTo()
        parser.AddParsedSubObject(issueDateTo)
        ' Closes the Date To cell and adds the Kit Name label, then opens the cell for
        ' txtIssueKitName.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          </td>" & vbCrLf & "                                                  <td style=""white-space:nowrap;"" >     Kit Name            </td>" & vbCrLf & "                                              <td >    "))
        issueKitName = Me.__BuildControltxtIssueKitName()
        parser.AddParsedSubObject(issueKitName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                     "))
        kitnameCode = Me.__BuildControlhidtxtKitnameCode()
        parser.AddParsedSubObject(kitnameCode)
        ' This 359-character block separates the kit-name cell from txtBatchName.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18296, 359, True))
        batchName = Me.__BuildControltxtBatchName()
        parser.AddParsedSubObject(batchName)
        ' Closes the batch cell and opens the cell that holds BtnSearch.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                  </td>" & vbCrLf & "                                                  <td >" & vbCrLf & "                                            " & vbCrLf & "                                                    "))
        searchButton = Me.__BuildControlBtnSearch()
        parser.AddParsedSubObject(searchButton)
        ' The 941-character block between BtnSearch and the issued-kit repeater ends at 19596.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18655, 941, True))
        issuedKit = Me.__BuildControlRepeaterIssuedKit()
        parser.AddParsedSubObject(issuedKit)
        ' The final block of DataDiv1 ends at 19996, which is where the content template's first
        ' block starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19596, 400, True))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hdnMode. It is created inside UpdatePanel1's content template, so partial updates
    ''' re-render its value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnMode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnMode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnMode"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        ' btSave is an HtmlInputButton stored in the base-class field. Any server-side reaction to
        ' it must come through something other than its own submit.
        btSave = ctrl
        ctrl.TemplateControl = Me
        ' The type "button" keeps btSave from submitting the form by itself. Its rendered action
        ' is the client onclick.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btSave"
        ' The label advertises Alt+S, which matches the accesskey S set below.
        ctrl.Value = "Save [Alt+S]"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 110px; height: 30px;")
        ' onclick calls the client function TriggerSave and passes the button element itself as
        ' its argument.
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "TriggerSave(this);")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "S")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtSavenew() As Button
        Dim ctrl As Button = New Button()
        ' btSavenew is a WebForms Button stored in the base-class field. Its Text is never set, so
        ' it renders with an empty caption.
        btSavenew = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btSavenew"
        ctrl.CssClass = "NewButton"
        ' display:none only hides btSavenew in the browser. Unlike Visible = False, the button is
        ' still rendered, so the element exists in the page and posts back when it is clicked.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 110px; height: 30px; display: none;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlViewButton() As Button
        Dim ctrl As Button = New Button()
        ' ViewButton is stored in the base-class field. Its caption "Search" is separate from
        ' BtnSearch inside DataDiv1.
        ViewButton = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ViewButton"
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Search"
        ' The capital-S Style attribute is written as given. Browsers read it as the style
        ' attribute.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px;")
        ' With UseSubmitBehavior set to False, the button renders as type "button" and posts back
        ' through script. Pressing Enter in a text box does not trigger it.
        ctrl.UseSubmitBehavior = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnLoadIngredients() As Button
        Dim ctrl As Button = New Button()
        ' btnLoadIngredients is stored in the base-class field and renders with the caption
        ' "Load".
        btnLoadIngredients = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btnLoadIngredients"
        ' Like btSavenew, this button is hidden by style only. It is still rendered and can post
        ' back.
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; display: none;")
        ctrl.Text = "Load"
        ctrl.CssClass = "NewButton"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills UpdatePanel1's content template. It adds both views, hdnMode and the fixed footer
    ''' toolbar in that order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As Control)
        Dim dataDivCtrl As HtmlGenericControl, dataDiv1Ctrl As HtmlGenericControl
        Dim modeHidden As HtmlInputHidden
        Dim saveButton As HtmlInputButton
        Dim saveNewButton As Button, viewButtonCtrl As Button, loadButton As Button
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The first content block runs from 19996 for 307 characters, ending at 20303, where the
        ' form's resource block begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19996, 307, True))
        ' DataDiv is added before DataDiv1. Whichever view is visible renders in the same table
        ' cell, because both sit between the same literals.
        dataDivCtrl = Me.__BuildControlDataDiv()
        parser.AddParsedSubObject(dataDivCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
        dataDiv1Ctrl = Me.__BuildControlDataDiv1()
        parser.AddParsedSubObject(dataDiv1Ctrl)
        ' Closes the cell, the row, the table and a div that hold the two views. hdnMode follows
        ' outside that div.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        " & vbCrLf & "           " & vbCrLf & "        </div>" & vbCrLf & "           " & vbCrLf & "    " & vbCrLf & "           " & vbCrLf & "          " & vbCrLf & "               "))
        modeHidden = Me.__BuildControlhdnMode()
        parser.AddParsedSubObject(modeHidden)
        ' Opens divFooterTools, which is fixed to the bottom of the window and right-aligned. All
        ' four buttons that follow render inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""divFooterTools"" class=""LGBorder LGShadow"" style=""position: fixed; bottom: -4px;" & vbCrLf & "                        left: 0px; background-color: #f1f1f1; width: 98.3%; padding: 10px; text-align: right;"">" & vbCrLf & "                        "))
        saveButton = Me.__BuildControlbtSave()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            "))
        saveNewButton = Me.__BuildControlbtSavenew()
        parser.AddParsedSubObject(saveNewButton)
        ' CloseButton is plain markup, not a server control. No server event or code-behind field
        ' refers to it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        <input name=""CloseButton"" type=""button"" class=""NewButton"" id=""CloseButton"" accesskey=""O"" value="" Close[Alt+O] """ & vbCrLf & "                            style="" height: 30px; width: 100px;"" tabindex=""5"">" & vbCrLf & vbCrLf & "                           "))
        ' ViewButton comes after the plain CloseButton markup, and btnLoadIngredients after it, so
        ' the visible order in the toolbar is Save, Close, Search.
        viewButtonCtrl = Me.__BuildControlViewButton()
        parser.AddParsedSubObject(viewButtonCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       " & vbCrLf & "                        "))
        loadButton = Me.__BuildControlbtnLoadIngredients()
        parser.AddParsedSubObject(loadButton)
        ' Closes divFooterTools and then one more div, which ends the content template.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "           "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        ' Stores the panel in the base-class field. Its content is built later, when the panel
        ' instantiates the content template.
        UpdatePanel1 = ctrl
        ' Both views, hdnMode and the footer buttons are inside this content template. Postbacks
        ' from controls inside it are asynchronous by default and re-render only the panel's
        ' content.
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
        ' The ID is set after the template. The template builds nothing until the panel
        ' instantiates it.
        ctrl.ID = "UpdatePanel1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        ' Builds the server form and stores it in form1. Every server input on the page lives
        ' inside this form, so all of them post with it.
        Dim ctrl As HtmlForm = New HtmlForm()
        form1 = ctrl
        ctrl.ID = "form1"
        Dim scriptManagerCtrl As ScriptManager
        Dim updateProgressCtrl As UpdateProgress
        Dim outletHidden As HtmlInputHidden, kitNameHidden As HtmlInputHidden
        Dim updatePanelCtrl As UpdatePanel
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The form's children start with a whitespace literal. ScriptManager1 is the first server
        ' control inside the form.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' ScriptManager1 is added before UpdateProgress1 and UpdatePanel1. Those controls look for
        ' a ScriptManager when they initialize and fail if none appears before them.
        scriptManagerCtrl = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManagerCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        updateProgressCtrl = Me.__BuildControlUpdateProgress1()
        parser.AddParsedSubObject(updateProgressCtrl)
        ' The form's block runs from 20303 for 667 characters, ending at 20970. It is the last and
        ' highest offset read from the string resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20303, 667, True))
        ' hidtxtOutlet and hidtxtKitName sit outside UpdatePanel1. A partial postback still sends
        ' their values, but it does not re-render them. A value set on the server during an
        ' asynchronous postback therefore never reaches the browser.
        outletHidden = Me.__BuildControlhidtxtOutlet()
        parser.AddParsedSubObject(outletHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        ' hidtxtKitName follows hidtxtOutlet, and both sit between the form block and
        ' UpdatePanel1.
        kitNameHidden = Me.__BuildControlhidtxtKitName()
        parser.AddParsedSubObject(kitNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        updatePanelCtrl = Me.__BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanelCtrl)
        ' After UpdatePanel1, the form closes a div. The form element itself is closed by the
        ' HtmlForm when it renders.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As cssd_cssdkitissue_aspx)
        ' InitializeCulture runs before any control is created. The CurrentCulture used by the
        ' bindings below is read later, when each row binds.
        Me.InitializeCulture()
        ' Builds the whole page tree in document order: the doctype and html opening literal, the
        ' head, the body opening, the form, and the closing literal.
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The XHTML 1.0 Transitional doctype and the html element with its XML namespace are
        ' static text. Only head and form below are server controls.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        ' The head is built and added before the form. Page features that need a server-side head
        ' therefore find it in the tree.
        head = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        form = Me.__BuildControlform1()
        parser.AddParsedSubObject(form)
        ' Closes body and html. Nothing else is added to the page after the form.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base FrameworkInitialize runs first, before the resource pointer or tree exist.
        MyBase.FrameworkInitialize()
        ' The string resource pointer must be set before the tree is built. Every
        ' CreateResourceBasedLiteralControl call reads its markup from this resource by offset and
        ' length.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' Builds the full control tree into this page. Every base-class field named in the
        ' builders is assigned during this call.
        Me.__BuildControlTree(Me)
        ' Attaches the shared dependency list built in the constructor to this instance.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' ValidateInput turns on request validation for form, query string and cookie values.
        ' Posted text that looks like markup then raises an error when it is first read.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns the same fixed integer on every call for every instance of this page type.
        Return 1680046162
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Hands the whole request to the base Page implementation unchanged. That implementation
        ' runs the page life cycle, which starts with FrameworkInitialize above.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
