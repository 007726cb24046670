' Builds the full control tree of a care settings page in code, on top of the inherited
' NS_LinesTubesCareSettings class. FrameworkInitialize points the page at a shared string resource
' and then calls __BuildControlTree. That method assembles the head, then a form holding a script
' manager and an UpdatePanel. The panel's template holds two filter lists, a search button, a
' Repeater of checkable rows, and save and close buttons. Static markup between server controls
' comes either from inline literals or from chained slices of the resource, so every builder must
' add its children in render order. Repeater rows are filled by DataBinding handlers that read
' named columns from each item's DataItem.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page type for the .aspx path set in the constructor; it only builds and wires controls, and
    ''' it stores them in inherited fields that the page logic reads.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ns_linestubescaresettings_aspx
        Inherits Global.NS_LinesTubesCareSettings

        ''' <summary>
        ''' Shared by every instance in the application domain, so the resource read and dependency
        ''' setup in the constructor run on the first construction only.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource; FrameworkInitialize hands it to
        ''' SetStringResourcePointer on every request, and each CreateResourceBasedLiteralControl
        ''' call reads an offset and length from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the two dependency paths, built once and registered again on each
        ''' request in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set on every construction, outside the one-time block, because it is per-instance
            ' state.
            Me.AppRelativeVirtualPath = "~/NS/LinesTubesCareSettings.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) gives two elements, indices 0 and 1, one for each path
                ' below.
                Dim dependencies(1) As String
                dependencies(0) = "~/NS/LinesTubesCareSettings.aspx"
                dependencies(1) = "~/NS/LinesTubesCareSettings.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds; it is set on every construction, not only the
            ' first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops handlers such as Page_Load from being hooked up by name, so any
        ''' page event handled elsewhere must be wired explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            ' Built with no text, so any page title has to be assigned at run time.
            Dim title As New HtmlTitle()
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            ' HtmlLink has no typed property for rel, so it is set through IAttributeAccessor and
            ' renders as a plain attribute.
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            link.Href = "../Img/favicon.ico"
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        ''' <summary>
        ''' Children render in the order added, so with equal specificity the later stylesheets
        ''' override the earlier ones, and the jQuery UI theme comes last.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' The string passed here is the tag name that HtmlHead renders.
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim iconLink, styleLink, recordLink, jqueryLink As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            iconLink = __BuildControl__control4()
            parser.AddParsedSubObject(iconLink)
            styleLink = __BuildControl__control5()
            parser.AddParsedSubObject(styleLink)
            recordLink = __BuildControl__control6()
            parser.AddParsedSubObject(recordLink)
            jqueryLink = __BuildControl__control7()
            parser.AddParsedSubObject(jqueryLink)
            ' First resource slice, offset 0 and length 653. Later slices start where the previous
            ' one ends: 653+829=1482, 1482+298=1780, and so on up to 3527+312=3839.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 653, True))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ' The inherited field is assigned as soon as the builder runs, so page logic can refer
            ' to ScriptManager1 once the form is built.
            Me.ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlLine() As DropDownList
            Dim lineList As New DropDownList()
            ' Unlike ddlActivi, this list gets no items in this builder, so it is empty until page
            ' logic fills it.
            Me.ddlLine = lineList
            lineList.TemplateControl = Me
            ' The stylesheet skin is applied before the local properties are set, so the width and
            ' AutoPostBack set below take precedence over skin values.
            lineList.ApplyStyleSheetSkin(Me)
            lineList.ID = "ddlLine"
            lineList.Width = New Unit(180.0, UnitType.Pixel)
            ' Posts back when the selection changes. Inside the UpdatePanel this is an
            ' asynchronous postback that refreshes only the panel.
            lineList.AutoPostBack = True
            Return lineList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As ListItem
            Dim item As New ListItem()
            item.Text = "Assisted for Insertion"
            ' The server reads Value through SelectedValue, not Text. These four values run 2 to
            ' 5, and with no explicit selection the first item, "2", counts as selected.
            item.Value = "2"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As ListItem
            Dim item As New ListItem()
            item.Text = "Monitoring"
            item.Value = "3"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As ListItem
            Dim item As New ListItem()
            item.Text = "Discontinued"
            item.Value = "4"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As ListItem
            Dim item As New ListItem()
            item.Text = "Removal"
            item.Value = "5"
            Return item
        End Function

        ''' <summary>
        ''' Adds the four activity items in display order; the first one added becomes the default
        ''' selection of a fresh list.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(__ctrl As ListItemCollection)
            Dim insertionItem As ListItem = __BuildControl__control10()
            __ctrl.Add(insertionItem)
            Dim monitoringItem As ListItem = __BuildControl__control11()
            __ctrl.Add(monitoringItem)
            Dim discontinuedItem As ListItem = __BuildControl__control12()
            __ctrl.Add(discontinuedItem)
            Dim removalItem As ListItem = __BuildControl__control13()
            __ctrl.Add(removalItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlActivi() As DropDownList
            Dim activityList As New DropDownList()
            Me.ddlActivi = activityList
            activityList.TemplateControl = Me
            activityList.ApplyStyleSheetSkin(Me)
            activityList.ID = "ddlActivi"
            activityList.Width = New Unit(180.0, UnitType.Pixel)
            activityList.AutoPostBack = True
            ' Items are added while the control is built, so they exist before posted data is
            ' loaded and a posted value can be matched to one of them.
            __BuildControl__control9(activityList.Items)
            Return activityList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As Button
            Dim searchButton As New Button()
            Me.btnSearch = searchButton
            searchButton.TemplateControl = Me
            searchButton.ApplyStyleSheetSkin(Me)
            searchButton.ID = "btnSearch"
            searchButton.CssClass = "NewButton nd"
            ' The access key matches the Alt+R shown in the text and tooltip.
            searchButton.AccessKey = "R"
            searchButton.Text = " Search [Alt+R]"
            searchButton.ToolTip = "Search [Alt+R]"
            ' The size is passed as a raw Style attribute and renders exactly as given, alongside
            ' CssClass.
            CType(searchButton, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 100px;")
            Return searchButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblLineTube() As Label
            Dim lineTubeLabel As New Label()
            Me.lblLineTube = lineTubeLabel
            lineTubeLabel.TemplateControl = Me
            lineTubeLabel.ApplyStyleSheetSkin(Me)
            lineTubeLabel.ID = "lblLineTube"
            ' Starts as a single space until page logic sets the selected line or tube.
            lineTubeLabel.Text = " "
            lineTubeLabel.Visible = True
            Return lineTubeLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblActivi() As Label
            Dim activityLabel As New Label()
            Me.lblActivi = activityLabel
            activityLabel.TemplateControl = Me
            activityLabel.ApplyStyleSheetSkin(Me)
            activityLabel.ID = "lblActivi"
            activityLabel.Text = " "
            activityLabel.Visible = True
            Return activityLabel
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The whole header is one resource slice, offset 653 and length 829; the footer
            ' template closes the table this header opens.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(653, 829, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            ' Three static strings and two bound strings render interleaved: static 0, bound 0,
            ' static 1, bound 1, static 2. This puts the row number in the first cell and the
            ' description in the second cell.
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                        <tr id=""dvChildFooter"">" & vbCrLf & "                                            <td width=""5%"">" & vbCrLf & "                                                ")
            literal.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                           " & vbCrLf & "                                            <td width=""25%"" style=""max-width: 250px;"">" & vbCrLf & "                                                     ")
            literal.SetStaticString(2, vbCrLf & "                                                ")
            ' The bound strings stay empty until the Repeater data-binds the item, which raises
            ' this handler.
            AddHandler literal.DataBinding, AddressOf __DataBind__control16
            Return literal
        End Function

        ''' <summary>
        ''' Runs once per row during binding. BindingContainer is cast to RepeaterItem, so this
        ''' control only works inside a Repeater item template.
        ''' </summary>
        Public Sub __DataBind__control16(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(literal.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first row shows "1" and the fifth row shows "5".
            literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' DataItem is typed Object, so the lookup by column name is late-bound and works for
            ' any item with a string indexer, such as a DataRowView.
            literal.SetDataBoundString(1, Convert.ToString(container.DataItem("ltc_subdesc"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Every row repeats this ID, but RepeaterItem is a naming container, so each row's
            ' client id is unique and page logic can reach the field per item with FindControl.
            hidden.ID = "hdName"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control17
            Return hidden
        End Function

        Public Sub __DataBinding__control17(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(hidden.BindingContainer, RepeaterItem)
            ' Carries the same description shown in the row's cell, so the value posts back with
            ' the row.
            hidden.Value = Convert.ToString(container.DataItem("ltc_subdesc"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidLtnslno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control18
            Return hidden
        End Function

        Public Sub __DataBinding__control18(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(hidden.BindingContainer, RepeaterItem)
            ' Stores the row's LTN_slno value so the row can be matched to its record on postback.
            hidden.Value = Convert.ToString(container.DataItem("LTN_slno"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidentdate"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control19
            Return hidden
        End Function

        Public Sub __DataBinding__control19(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(hidden.BindingContainer, RepeaterItem)
            ' The pattern uses hh with tt, a 12-hour clock with a designator, so 14:05:09 renders
            ' as "02:05:09 PM" in the current culture. Any later parse of this value needs the
            ' same pattern.
            hidden.Value = Convert.ToString(Format(container.DataItem("ltd_entdate"), "dd/MM/yyyy hh:mm:ss tt"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlInputCheckBox
            Dim selectBox As New HtmlInputCheckBox()
            selectBox.TemplateControl = Me
            CType(selectBox, IAttributeAccessor).SetAttribute("type", "checkbox")
            selectBox.ID = "chkSelect"
            ' HtmlInputCheckBox has no typed class property, so the class goes in as a raw
            ' attribute.
            CType(selectBox, IAttributeAccessor).SetAttribute("class", "chk")
            AddHandler selectBox.DataBinding, AddressOf __DataBinding__control20
            Return selectBox
        End Function

        Public Sub __DataBinding__control20(sender As Object, e As EventArgs)
            Dim container As RepeaterItem
            Dim selectBox As HtmlInputCheckBox = CType(sender, HtmlInputCheckBox)
            container = CType(selectBox.BindingContainer, RepeaterItem)
            ' Only a value equal to "Y" checks the box. IIf yields the strings "True" or "False",
            ' which CBool then converts.
            selectBox.Checked = CBool(IIf(container.DataItem("lac_status") = "Y", "True", "False"))
        End Sub

        ''' <summary>
        ''' Item template, run once per row. It adds the bound literal that opens the row, three
        ''' hidden fields, the checkbox cell, and then the resource slice at offset 1482, length
        ''' 298, that ends the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(__ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control16()
            Dim nameHidden, slnoHidden, dateHidden As HtmlInputHidden
            Dim selectBox As HtmlInputCheckBox
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
            nameHidden = __BuildControl__control17()
            parser.AddParsedSubObject(nameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                 "))
            slnoHidden = __BuildControl__control18()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            dateHidden = __BuildControl__control19()
            parser.AddParsedSubObject(dateHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            " & vbCrLf & "                                            <td width=""10%"" style=""text-align: center;"">" & vbCrLf & "                                                "))
            selectBox = __BuildControl__control20()
            parser.AddParsedSubObject(selectBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1482, 298, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Closes the table opened by the header template's resource slice.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptDetails() As Repeater
            Dim detailsRepeater As New Repeater()
            Me.rptDetails = detailsRepeater
            detailsRepeater.TemplateControl = Me
            ' The Repeater calls these builder methods when it creates its header, each item and
            ' its footer, so the item builder runs once for every data row and again when rows are
            ' rebuilt on postback.
            detailsRepeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control14))
            detailsRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control15))
            detailsRepeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control21))
            detailsRepeater.ID = "rptDetails"
            Return detailsRepeater
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnpage() As HtmlInputHidden
            Dim pageHidden As New HtmlInputHidden()
            Me.hdnpage = pageHidden
            pageHidden.TemplateControl = Me
            CType(pageHidden, IAttributeAccessor).SetAttribute("type", "hidden")
            pageHidden.ID = "hdnpage"
            Return pageHidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSave() As Button
            Dim saveButton As New Button()
            Me.btnSave = saveButton
            saveButton.TemplateControl = Me
            saveButton.ApplyStyleSheetSkin(Me)
            saveButton.ID = "btnSave"
            saveButton.CssClass = "NewButton nd"
            saveButton.Text = " Save [Alt+S] "
            saveButton.ToolTip = "Save [Alt+S]"
            CType(saveButton, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 90px;margin-right: 10px;")
            ' Renders the button as a submit input instead of relying on client script to post.
            saveButton.UseSubmitBehavior = True
            saveButton.AccessKey = "S"
            Return saveButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As Button
            Dim closeButton As New Button()
            Me.btnClose = closeButton
            closeButton.TemplateControl = Me
            closeButton.ApplyStyleSheetSkin(Me)
            closeButton.ID = "btnClose"
            closeButton.CssClass = "NewButton"
            closeButton.Text = "Close [Alt+O]"
            closeButton.UseSubmitBehavior = True
            closeButton.AccessKey = "O"
            closeButton.ToolTip = "Close [Alt+O]"
            CType(closeButton, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 90px;margin-right: 40px;")
            Return closeButton
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(__ctrl As Control)
            Dim lineList, activityList As DropDownList
            Dim searchButton As Button
            Dim lineTubeLabel, activityLabel As Label
            Dim detailsRepeater As Repeater
            Dim pageHidden As HtmlInputHidden
            Dim saveButton, closeButton As Button
            Dim parser As IParserAccessor = __ctrl
            ' Resource slice at offset 1780, length 587, which precedes the line list.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1780, 587, True))
            lineList = __BuildControlddlLine()
            parser.AddParsedSubObject(lineList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2367, 293, True))
            activityList = __BuildControlddlActivi()
            parser.AddParsedSubObject(activityList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             </td>" & vbCrLf & "                             " & vbCrLf & "                             <td>" & vbCrLf & "                                 "))
            searchButton = __BuildControlbtnSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2660, 346, True))
            lineTubeLabel = __BuildControllblLineTube()
            parser.AddParsedSubObject(lineTubeLabel)
            parser.AddParsedSubObject(New LiteralControl("&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp" & vbCrLf & "                    Activity:&nbsp&nbsp"))
            activityLabel = __BuildControllblActivi()
            parser.AddParsedSubObject(activityLabel)
            ' Resource slice at offset 3006, length 262, which precedes the Repeater; the slice at
            ' 3268 follows it.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3006, 262, True))
            detailsRepeater = __BuildControlrptDetails()
            parser.AddParsedSubObject(detailsRepeater)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3268, 259, True))
            pageHidden = __BuildControlhdnpage()
            parser.AddParsedSubObject(pageHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            saveButton = __BuildControlbtnSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 "))
            closeButton = __BuildControlbtnClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "                         </div>" & vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel3() As UpdatePanel
            Dim contentPanel As New UpdatePanel()
            Me.UpdatePanel3 = contentPanel
            ' The panel runs __BuildControl__control8 itself when it builds its contents, so the
            ' controls inside only exist after that point.
            contentPanel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
            contentPanel.ID = "UpdatePanel3"
            ' Mono's UpdatePanel does not implement IAttributeAccessor: the style is set only where it does.
            Dim styleAccessor As IAttributeAccessor = TryCast(CObj(contentPanel), IAttributeAccessor)
            If styleAccessor IsNot Nothing Then styleAccessor.SetAttribute("style", "width: 100%;")
            Return contentPanel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim pageForm As New HtmlForm()
            Me.form1 = pageForm
            pageForm.ID = "form1"
            Dim manager As ScriptManager
            Dim contentPanel As UpdatePanel
            Dim parser As IParserAccessor = pageForm
            ' The last resource slice, offset 3527 and length 312, ending at 3839.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3527, 312, True))
            manager = __BuildControlScriptManager1()
            ' The ScriptManager is added before the UpdatePanel because the panel needs a script
            ' manager on the page when it initializes.
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         <div id=""divErrorMessage"" style="""">" & vbCrLf & "            </div>" & vbCrLf & "         <div class=""Clear"">" & vbCrLf & "            </div>" & vbCrLf & "            "))
            contentPanel = __BuildControlUpdatePanel3()
            parser.AddParsedSubObject(contentPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return pageForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As ns_linestubescaresettings_aspx)
            ' Culture is set before any control is built, so the CultureInfo.CurrentCulture calls
            ' in the row bindings use it.
            Me.InitializeCulture()
            ' Mono checks a changed tick's event validation after a list change has rebound the rows,
            ' so the page turns event validation off itself, before Init.
            __ctrl.EnableEventValidation = False
            Dim head As HtmlHead
            Dim pageForm As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The page-level markup before the head is an inline literal rather than a resource
            ' slice.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            pageForm = __BuildControlform1()
            parser.AddParsedSubObject(pageForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base setup runs first. The resource pointer is then set before the tree is built
            ' because every resource-based literal reads from it.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Registers the shared dependency list on each request; it was built once in the
            ' constructor.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so posted form, query string and cookie values are
            ' checked when they are read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant that is not computed from instance state.
            Return -564330215
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
