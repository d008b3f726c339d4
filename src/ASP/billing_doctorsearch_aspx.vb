Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for ~/Billing/DoctorSearch.aspx. It builds the whole control tree in code, and
    ''' its behaviour comes from the inherited Billing_DoctorSearch.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class billing_doctorsearch_aspx
        Inherits Global.Billing_DoctorSearch

        ''' <summary>
        ''' Shared by every instance of the page in the application domain. The first constructor
        ''' run sets it, and later instances reuse the two fields below instead of reading them
        ''' again.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' The page's string resource, from which CreateResourceBasedLiteralControl cuts the larger
        ''' static markup blocks. FrameworkInitialize points the page at it before the tree is
        ''' built, so it must already be loaded by then.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' The .aspx file and its code file, wrapped once here so that each request only has to
        ''' register them again in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Billing/DoctorSearch.aspx"
            ' Only the first construction loads the resource and wraps the dependencies. Every
            ' later instance skips straight to the timeout setting.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) gives an upper bound of 1, so the array holds the two paths
                ' at indexes 0 and 1.
                Dim dependencies(1) As String
                dependencies(0) = "~/Billing/DoctorSearch.aspx"
                dependencies(1) = "~/Billing/DoctorSearch.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout counts seconds, so 30,000,000 allows about 347 days per request. It
            ' sits outside the If block, so it runs for every instance, not only the first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off wiring of Page_Load-style handlers by method name. Handlers in
        ''' the base class run only if they are attached with Handles or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            meta.Content = "text/html; charset=utf-8"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Doctor wise search"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            ' The href is relative to the page's folder, ~/Billing/, so ../ reaches folders at the
            ' site root. The other stylesheet links work the same way.
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery-DT-pagination.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Output follows the order of the AddParsedSubObject calls: meta, title, two stylesheets,
        ''' then static blocks from the string resource interleaved with the jQuery UI and
        ''' pagination stylesheets.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControl__control3()
            Dim title As HtmlTitle
            Dim styleLink, recordLink, jqueryUiLink, paginationLink As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            title = __BuildControl__control4()
            parser.AddParsedSubObject(title)
            styleLink = __BuildControl__control5()
            parser.AddParsedSubObject(styleLink)
            recordLink = __BuildControl__control6()
            parser.AddParsedSubObject(recordLink)
            ' Each resource literal is a slice given by its start and length, and each slice
            ' starts where the previous one ends. For example, 0+349=349 and 349+292=641, then
            ' 641+2302=2943, where the repeater header continues.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 349, True))
            jqueryUiLink = __BuildControl__control7()
            parser.AddParsedSubObject(jqueryUiLink)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(349, 292, True))
            paginationLink = __BuildControl__control8()
            parser.AddParsedSubObject(paginationLink)
            ' The tests expect this block to hold the script that defines setPageNation, ending
            ' just before </head>.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(641, 2302, True))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ' ScriptManager1 is not declared in this class, so this fills the inherited member
            ' through which the base class reaches the control. cmbHospital, rptDoctor,
            ' btnPatientSearch, UpdatePanel1 and form1 are filled the same way below.
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbHospital() As HtmlSelect
            Dim hospitalSelect As New HtmlSelect()
            cmbHospital = hospitalSelect
            hospitalSelect.TemplateControl = Me
            CType(hospitalSelect, IAttributeAccessor).SetAttribute("class", "input_single2  W93 colorMeBlue noValue")
            ' The style value contains a line break as written. Browsers treat it as whitespace
            ' between the declarations.
            CType(hospitalSelect, IAttributeAccessor).SetAttribute("style", "width: 16%; margin-left: 5%;height: 77%; padding-top: 4px;" & vbCrLf & "    margin-top: -33px;position:relative;")
            ' The control has no naming container above it in this tree, so it posts under the
            ' bare name cmbHospital, which is the key the tests send.
            hospitalSelect.Name = "cmbHospital"
            hospitalSelect.ID = "cmbHospital"
            CType(hospitalSelect, IAttributeAccessor).SetAttribute("placeholder", "Hospital")
            Return hospitalSelect
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Header template for rptDoctor: the resource slice from 2943 to 2943+1216=4159, where
            ' the tests expect the tblDoctor table and its header row of th cells to open.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2943, 1216, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As DataBoundLiteralControl
            ' Two static strings around one bound value render as static 0, value 0, static 1.
            ' That opens the row and its first cell, then writes the Sl number.
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "               <tr>" & vbCrLf & "                 <td class=""btnTd"" style=""width: 5%; margin-bottom: 2px"">" & vbCrLf & "                                  ")
            literal.SetStaticString(1, vbCrLf & "                   ")
            AddHandler literal.DataBinding, AddressOf __DataBinding__control12
            Return literal
        End Function

        Public Sub __DataBinding__control12(sender As Object, e As EventArgs)
            Dim item As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' BindingContainer is the RepeaterItem being bound. Its DataItem is read late-bound by
            ' column name, and those names match the aliases BillingBLL.GetDoctors selects.
            item = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.DataItem("Sl"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' RepeaterItem is a naming container, so each row's hidSlno gets its own client ID and
            ' form name and the repeated ID does not clash.
            hidden.ID = "hidSlno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control13
            Return hidden
        End Function

        Public Sub __DataBinding__control13(sender As Object, e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("Sl"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As DataBoundLiteralControl
            ' Seven static strings and six bound values interleave as s0 v0 s1 v1 … s5 v5 s6.
            ' Together they close the first cell, fill five more cells and end the row.
            Dim literal As New DataBoundLiteralControl(7, 6)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                      </td>" & vbCrLf & "                       <td style=""width: 10%;"">" & vbCrLf & "                                ")
            ' Static 1 opens the qualification cell with a title attribute that starts with two
            ' spaces, so the tooltip shows the qualification after them.
            literal.SetStaticString(1, vbCrLf & "                       </td>" & vbCrLf & "                       <td style=""width: 10%; max-width: 200px; text-overflow:ellipsis;"" title=""  ")
            literal.SetStaticString(2, """>" & vbCrLf & "                                ")
            literal.SetStaticString(3, vbCrLf & "                       </td>" & vbCrLf & "                       <td style=""width: 10%;"">" & vbCrLf & "                                ")
            literal.SetStaticString(4, vbCrLf & "                       </td>" & vbCrLf & "                       <td style=""width: 10%;"">" & vbCrLf & "                                ")
            literal.SetStaticString(5, vbCrLf & "                       </td>" & vbCrLf & "                   <td  style=""width: 10%;"">" & vbCrLf & "                        ")
            literal.SetStaticString(6, vbCrLf & "                   </td>" & vbCrLf & "               " & vbCrLf & "               </tr>" & vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        ")
            AddHandler literal.DataBinding, AddressOf __DataBinding__control14
            Return literal
        End Function

        Public Sub __DataBinding__control14(sender As Object, e As EventArgs)
            Dim item As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            item = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.DataItem("DOC_NAME"), CultureInfo.CurrentCulture))
            ' The qualification is bound twice: into the title (slot 1) and into the cell text
            ' (slot 2). A NULL DOC_QUAL becomes an empty string in both, which the tests see as an
            ' empty cell for doctor Test Adams.
            literal.SetDataBoundString(1, Convert.ToString(IIf(IsDBNull(item.DataItem("DOC_QUAL")), "", item.DataItem("DOC_QUAL")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, Convert.ToString(IIf(IsDBNull(item.DataItem("DOC_QUAL")), "", item.DataItem("DOC_QUAL")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(3, Convert.ToString(item.DataItem("SPC_DESC"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(4, Convert.ToString(item.DataItem("DPC_DESC"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(5, Convert.ToString(item.DataItem("mhc_desc"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(__ctrl As Control)
            Dim rowStart As DataBoundLiteralControl = __BuildControl__control12()
            Dim hidden As HtmlInputHidden
            Dim rowRest As DataBoundLiteralControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(rowStart)
            hidden = __BuildControl__control13()
            parser.AddParsedSubObject(hidden)
            rowRest = __BuildControl__control14()
            parser.AddParsedSubObject(rowRest)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Closes the table that the header template opened.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </table>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptDoctor() As Repeater
            Dim doctorRepeater As New Repeater()
            rptDoctor = doctorRepeater
            doctorRepeater.TemplateControl = Me
            ' The templates are stored as builders and only instantiated when the repeater creates
            ' its header, items and footer.
            doctorRepeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            doctorRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            doctorRepeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control15))
            doctorRepeater.ID = "rptDoctor"
            Return doctorRepeater
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnPatientSearch() As Button
            Dim searchButton As New Button()
            btnPatientSearch = searchButton
            searchButton.TemplateControl = Me
            ' ApplyStyleSheetSkin runs before the properties below are set. A stylesheet-theme
            ' skin therefore supplies defaults, and the ID, CssClass and style set here override
            ' them.
            searchButton.ApplyStyleSheetSkin(Me)
            searchButton.ID = "btnPatientSearch"
            searchButton.CssClass = "NewButton"
            ' display: none hides the button while it is still rendered. A postback whose form
            ' data names btnPatientSearch raises its Click, and that is how the tests choose a
            ' hospital.
            CType(searchButton, IAttributeAccessor).SetAttribute("style", "display: none")
            Return searchButton
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(__ctrl As Control)
            Dim hospitalSelect As HtmlSelect
            Dim doctorRepeater As Repeater
            Dim searchButton As Button
            Dim parser As IParserAccessor = __ctrl
            ' Content of UpdatePanel1 in output order: the slice from 4159 to 4569, the hospital
            ' select, the slice from 4569 to 5002, the repeater, the closing divs, then the hidden
            ' button.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4159, 410, True))
            hospitalSelect = __BuildControlcmbHospital()
            parser.AddParsedSubObject(hospitalSelect)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4569, 433, True))
            doctorRepeater = __BuildControlrptDoctor()
            parser.AddParsedSubObject(doctorRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        </div>" & vbCrLf & "        </div >" & vbCrLf & "                "))
            searchButton = __BuildControlbtnPatientSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            ' The content template is built into the panel, so the select, the repeater and the
            ' button render inside the panel's region.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            panel.ID = "UpdatePanel1"
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim manager As ScriptManager
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = form
            ' The slice from 5002 to 5002+433=5435 is the form's opening markup, placed before
            ' ScriptManager1.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5002, 433, True))
            ' ScriptManager1 has to come before UpdatePanel1 in the form, because an UpdatePanel
            ' throws during Init when no ScriptManager precedes it.
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "        "))
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              " & vbCrLf & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As billing_doctorsearch_aspx)
            ' InitializeCulture runs before any control is created, so any culture the page sets
            ' there is already in force while the tree is built.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before __BuildControlTree, since every
            ' resource-based literal reads its slice from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Registers the .aspx and code files, wrapped once in the constructor, as file
            ' dependencies of this page's response.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so reading Form, QueryString or Cookies throws
            ' HttpRequestValidationException when a value looks like markup.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -504810702
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
