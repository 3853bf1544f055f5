Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for PendingReturnedBags.aspx that builds the page's whole control tree in code.
    ''' It inherits Global.BloodBank_PendingReturnedBags, which declares the control fields (Head1,
    ''' Rptlist, divRemarks and the rest). The build methods below assign those fields, so the base
    ''' class can reach each control through them once FrameworkInitialize has run.
    ''' </summary>
    Public Class bloodbank_pendingreturnedbags_aspx
        Inherits Global.BloodBank_PendingReturnedBags

        ''' <summary>
        ''' Shared by every instance in the application domain. The first constructor sets it, and
        ''' later instances skip the resource and dependency setup.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the page's string resource. Each CreateResourceBasedLiteralControl call cuts its
        ''' markup from it by offset and length, after FrameworkInitialize points the page at it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped list of the .aspx and .aspx.vb paths, attached to every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, before the shared check, because each page object needs its
            ' own virtual path whichever request did the one-time setup.
            Me.AppRelativeVirtualPath = "~/BloodBank/PendingReturnedBags.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' New String(1) has an upper bound of 1, so the array holds exactly the two paths
                ' below.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/BloodBank/PendingReturnedBags.aspx"
                dependencies(1) = "~/BloodBank/PendingReturnedBags.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False means the page does not hook up Page_Load-style handlers by method name. Every
        ''' page event handler must be attached explicitly, for example with Handles in the base
        ''' class.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Title element whose only child is the fixed literal text, so the browser title never
        ''' depends on data.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Pending Returned Bags"))
            Return title
        End Function

        ''' <summary>
        ''' Each link builder sets an href relative to the page's folder, so "../css/..." points at
        ''' the right place only while the page stays one folder below the root. The rel and type
        ''' attributes go through IAttributeAccessor and render verbatim.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/NSStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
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
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery.datetimepicker.css"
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
        ''' Builds the head in render order: title, four stylesheets, a 457-character resource slice
        ''' from offset 0, the datetimepicker stylesheet, two script tags, the pagination
        ''' stylesheet, then 8448 characters from offset 457. Moving an AddParsedSubObject call
        ''' moves that tag in the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            ' Assigning the base-class field before children are added lets the base class reach
            ' the head through Head1.
            Head1 = head
            head.ID = "Head1"
            Dim title As HtmlTitle = __BuildControl__control2()
            Dim link1, link2, link3, link4, link5, link6 As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link1 = __BuildControl__control3()
            parser.AddParsedSubObject(link1)
            link2 = __BuildControl__control4()
            parser.AddParsedSubObject(link2)
            link3 = __BuildControl__control5()
            parser.AddParsedSubObject(link3)
            link4 = __BuildControl__control6()
            parser.AddParsedSubObject(link4)
            ' Resource slices sit end to end: this one covers offsets 0 to 456, and the next head
            ' slice starts at 0 + 457 = 457.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 457, True))
            link5 = __BuildControl__control7()
            parser.AddParsedSubObject(link5)
            ' Plain literal text, so these script paths are written out as they stand without any
            ' server-side resolution.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery.dataTables.js""></script>" & vbCrLf & "    <script src=""../jqueryui/js/jquery-DT-pagination.js"" type=""text/javascript""></script>" & vbCrLf & "    "))
            link6 = __BuildControl__control8()
            parser.AddParsedSubObject(link6)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(457, 8448, True))
            Return head
        End Function

        ''' <summary>
        ''' The form adds this manager before the UpdateProgress and UpdatePanel, which need a
        ''' ScriptManager on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        ''' <summary>
        ''' Template body for the progress indicator. The UpdateProgress instantiates it to produce
        ''' the "Working..." div shown while an asynchronous postback is in progress.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                    Working...Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' With no AssociatedUpdatePanelID set, this indicator shows for an asynchronous postback
        ''' from any update panel on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim progress As New UpdateProgress()
            updateProgress1 = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            progress.ID = "updateProgress1"
            Return progress
        End Function

        ''' <summary>
        ''' hdnslno, hdnbgno and hdnStatus are placed in UpdatePanel2's content, so their values
        ''' post back with both full and partial postbacks and the panel can re-render them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnslno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnslno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnslno"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnbgno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnbgno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnbgno"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnStatus() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnStatus = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnStatus"
            Return hidden
        End Function

        ''' <summary>
        ''' Repeater header: 1432 characters from offset 8905, which is exactly where the head's
        ''' second slice ends (457 + 8448 = 8905).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8905, 1432, True))
        End Sub

        ''' <summary>
        ''' First part of each row: three static strings and two data-bound strings, rendered
        ''' alternately as static 0, bound 0, static 1, bound 1, static 2. That yields the row's
        ''' opening tags, its serial-number cell and its bag-number cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                <tr class="""" style=""height: 30px;"">" & vbCrLf & "                                    <td style=""padding-left: 5px;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        ")
            literal.SetStaticString(2, vbCrLf & "                                        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control13
            Return literal
        End Function

        ''' <summary>
        ''' Runs once per repeater row during data binding. BindingContainer is the RepeaterItem,
        ''' and its DataItem is the record for that row.
        ''' </summary>
        Public Sub __DataBind__control13(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            item = CType(literal.BindingContainer, RepeaterItem)
            ' ItemIndex counts from 0, so adding 1 numbers rows from 1: the third row (ItemIndex
            ' 2) shows 3.
            literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' HtmlEncode keeps characters such as < or & in the bag number from being read as
            ' markup.
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("BCSD_FINALBAGNO"), CultureInfo.CurrentCulture)))
        End Sub

        ''' <summary>
        ''' Per-row hidden input with server ID hidSLno. Each RepeaterItem is a naming container, so
        ''' every row's copy gets a distinct client ID although the server ID repeats.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSLno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control14
            Return hidden
        End Function

        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            ' Convert.ToString turns a DBNull serial number into an empty value rather than
            ' throwing.
            hidden.Value = Convert.ToString(item.DataItem("BRC_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Rest of the row: nine static and eight bound strings alternate, starting and ending with
        ''' static. The pieces are: static 0, then status text (bound 0); static 1 opens "&lt;div "
        ''' for bound 1; static 2, then wastage quantity (bound 2) in parentheses; static 3, then
        ''' thawing time (bound 3); static 4, then remarks (bound 4); static 5, 6 and 7 open the
        ''' Accept button's data-slno, data-bgno and data-status attributes for bound 5, 6 and 7;
        ''' static 8 closes the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(9, 8)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        <div>" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                        </div>" & vbCrLf & "                                        <div ")
            literal.SetStaticString(2, "  title=""Quantity""" & vbCrLf & "                                            style=""width: 5%;margin-top: -13px;margin-left: 66px;"">" & vbCrLf & "                                             &nbsp; &nbsp;(")
            literal.SetStaticString(3, ")" & vbCrLf & "                                        </div>" & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        ")
            literal.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        ")
            literal.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width : 10%;"">" & vbCrLf & "                                        <input type=""button"" id=""btnremarks"" title=""Click to accept returned bags"" name=""remark"" class=""NewButton"" " & vbCrLf & "                                            data-slno='")
            literal.SetStaticString(6, "' " & vbCrLf & "                                            data-bgno='")
            literal.SetStaticString(7, "' " & vbCrLf & "                                            data-status='")
            literal.SetStaticString(8, "' " & vbCrLf & "                                            value=""Accept"" style=""cursor: pointer; margin: 1px;"" />" & vbCrLf & "                                        " & vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control15
            Return literal
        End Function

        ''' <summary>
        ''' Fills the eight bound strings of the rest of the row, once per repeater row during data
        ''' binding.
        ''' </summary>
        Public Sub __DataBind__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            item = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("BRC_STATUS"), CultureInfo.CurrentCulture)))
            ' Left unencoded because the value is attribute markup dropped into the open "<div "
            ' tag. Status "SC" adds nothing, so the quantity div shows; any other status adds
            ' style='display:none' and hides it. Encoding would turn the quotes into entities and
            ' break the attribute.
            literal.SetDataBoundString(1, Convert.ToString(IIf(item.DataItem("Status") = "SC", "", "style='display:none'"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("BRN_WASTAGEQTY"), CultureInfo.CurrentCulture)))
            ' Joins hours and minutes with a colon, so 2 and 30 give "2:30". When the IsDBNull
            ' test on the joined value is true, the cell stays empty.
            literal.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(If(Not IsDBNull(item.DataItem("BRN_FFPTHAWINGHR") & item.DataItem("BRN_FFPTHAWINGMIN")), item.DataItem("BRN_FFPTHAWINGHR") & ":" & item.DataItem("BRN_FFPTHAWINGMIN"), ""), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("BRC_REMARKS"), CultureInfo.CurrentCulture)))
            ' Bound strings 5 to 7 fill the quoted data-slno, data-bgno and data-status attributes
            ' of this row's Accept button, so each button carries its own row's values.
            literal.SetDataBoundString(5, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("BRC_SLNO"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(6, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("BCSD_FINALBAGNO"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(7, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("Status"), CultureInfo.CurrentCulture)))
        End Sub

        ''' <summary>
        ''' Item template: row start, hidden hidSLno input, then the rest of the row. Keep this
        ''' order, because the closing tags in the third part pair with the opening tags in the
        ''' first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal ctrl As Control)
            Dim rowStart As DataBoundLiteralControl = __BuildControl__control13()
            Dim hidden As HtmlInputHidden
            Dim rowEnd As DataBoundLiteralControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(rowStart)
            hidden = __BuildControl__control14()
            parser.AddParsedSubObject(hidden)
            rowEnd = __BuildControl__control15()
            parser.AddParsedSubObject(rowEnd)
        End Sub

        ''' <summary>
        ''' Footer closes the tbody and table, so it must stay paired with the header's markup
        ''' around the rows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
        End Sub

        ''' <summary>
        ''' Templates are stored as builders and run per item only when the repeater creates its
        ''' items. Until DataSource is set and DataBind runs, the repeater has no rows to show.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRptlist() As Repeater
            Dim list As New Repeater()
            Rptlist = list
            list.TemplateControl = Me
            list.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            list.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
            list.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control16))
            list.ID = "Rptlist"
            Return list
        End Function

        ''' <summary>
        ''' An ImageButton submits the form with the click coordinates. Because it sits in
        ''' divRemarks inside UpdatePanel2, the click makes a partial postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCloseRemarks() As ImageButton
            Dim button As New ImageButton()
            btnCloseRemarks = button
            button.ApplyStyleSheetSkin(Me)
            CType(button, IAttributeAccessor).SetAttribute("Style", "height: 27px; width: 72%;")
            button.ID = "btnCloseRemarks"
            button.ImageUrl = "../Img/whiteclose.png"
            Return button
        End Function

        ''' <summary>
        ''' IAttributeAccessor attributes render verbatim, including "headerstyle-horizontalalign",
        ''' which the browser treats as an unknown attribute. Size 65 becomes the size attribute,
        ''' but the inline 90% width decides the displayed width.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtLabTech() As HtmlInputText
            Dim input As New HtmlInputText()
            txtLabTech = input
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtLabTech"
            CType(input, IAttributeAccessor).SetAttribute("headerstyle-horizontalalign", "left")
            CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(input, IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(input, IAttributeAccessor).SetAttribute("spellcheck", "false")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Lab Technitian")
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(input, IAttributeAccessor).SetAttribute("style", "text-align: left;width : 90%;")
            input.Size = 65
            Return input
        End Function

        ''' <summary>
        ''' Hidden input right after the technician text box. Its value posts back with the form
        ''' together with the box's text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidLabTech() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidLabTech = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidLabTech"
            Return hidden
        End Function

        ''' <summary>
        ''' The maxlength of 500 is read by the browser as a typing limit. Rows 2 sets the visible
        ''' height in lines.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtremarks() As HtmlTextArea
            Dim area As New HtmlTextArea()
            txtremarks = area
            area.Name = "txtremarks"
            area.ID = "txtremarks"
            area.Rows = 2
            CType(area, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(area, IAttributeAccessor).SetAttribute("spellcheck", "false")
            CType(area, IAttributeAccessor).SetAttribute("class", "Dictionary")
            CType(area, IAttributeAccessor).SetAttribute("maxlength", "500")
            CType(area, IAttributeAccessor).SetAttribute("style", "width: 90%; margin-top: 5px;resize: none;")
            Return area
        End Function

        ''' <summary>
        ''' Status choices for the received bag: N Useful, U Unuseful, E Expired, D Damaged. The
        ''' posted SelectedValue is the one-letter value, not the text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As ListItem
            Dim listItem As New ListItem()
            listItem.Value = "N"
            listItem.Text = "Useful"
            Return listItem
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As ListItem
            Dim listItem As New ListItem()
            listItem.Value = "U"
            listItem.Text = "Unuseful"
            Return listItem
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As ListItem
            Dim listItem As New ListItem()
            listItem.Value = "E"
            listItem.Text = "Expired"
            Return listItem
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As ListItem
            Dim listItem As New ListItem()
            listItem.Value = "D"
            listItem.Text = "Damaged"
            Return listItem
        End Function

        ''' <summary>
        ''' Adds the four items in display order. Since none is marked Selected, the list starts on
        ''' the first one, Useful (N).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal ctrl As ListItemCollection)
            Dim useful As ListItem = __BuildControl__control18()
            ctrl.Add(useful)
            Dim unuseful As ListItem = __BuildControl__control19()
            ctrl.Add(unuseful)
            Dim expired As ListItem = __BuildControl__control20()
            ctrl.Add(expired)
            Dim damaged As ListItem = __BuildControl__control21()
            ctrl.Add(damaged)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldrpstatus() As DropDownList
            Dim dropDown As New DropDownList()
            drpstatus = dropDown
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "drpstatus"
            dropDown.Width = New Unit(92.0, UnitType.Percentage)
            __BuildControl__control17(dropDown.Items)
            Return dropDown
        End Function

        ''' <summary>
        ''' Renders type="button", so a click does not submit the form on its own. The accesskey "S"
        ''' matches the Alt+S shown in the label.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdSave() As HtmlInputButton
            Dim button As New HtmlInputButton()
            cmdSave = button
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            CType(button, IAttributeAccessor).SetAttribute("accesskey", "S")
            CType(button, IAttributeAccessor).SetAttribute("title", "Click to save")
            button.ID = "cmdSave"
            CType(button, IAttributeAccessor).SetAttribute("style", "width: 100px;box-sizing: border-box; cursor: pointer; margin-left: 75%; height: 35px;")
            CType(button, IAttributeAccessor).SetAttribute("tabindex", "11")
            button.Value = "Save [Alt+S]"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            Return button
        End Function

        ''' <summary>
        ''' Visible False keeps the whole remarks dialog out of the HTML, but its children are still
        ''' built and assigned to their fields, so setting Visible to True shows it, and inside
        ''' UpdatePanel2 a partial postback is enough. Its markup joins five end-to-end resource
        ''' slices: 10337+282 = 10619, +836 = 11455, +324 = 11779, +389 = 12168, +343 = 12511.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivRemarks() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divRemarks = div
            div.TemplateControl = Me
            div.ID = "divRemarks"
            div.Visible = False
            CType(div, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            CType(div, IAttributeAccessor).SetAttribute("style", "width: 40%; overflow: hidden; height: 216px; min-height: 107px; position: absolute; margin-top: 1%; margin-left: 30%; z-index: 999; border-radius: 5px; border: 1ps solid lightgray; padding : 2px")
            Dim closeButton As ImageButton
            Dim labTech As HtmlInputText
            Dim labTechHidden As HtmlInputHidden
            Dim remarks As HtmlTextArea
            Dim status As DropDownList
            Dim saveButton As HtmlInputButton
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10337, 282, True))
            closeButton = __BuildControlbtnCloseRemarks()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10619, 836, True))
            labTech = __BuildControltxtLabTech()
            parser.AddParsedSubObject(labTech)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            labTechHidden = __BuildControlhidLabTech()
            parser.AddParsedSubObject(labTechHidden)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11455, 324, True))
            remarks = __BuildControltxtremarks()
            parser.AddParsedSubObject(remarks)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11779, 389, True))
            status = __BuildControldrpstatus()
            parser.AddParsedSubObject(status)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12168, 343, True))
            saveButton = __BuildControlcmdSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </div>" & vbCrLf & "                            </div>" & vbCrLf & "                          " & vbCrLf & "                        "))
            Return div
        End Function

        ''' <summary>
        ''' Hidden with display:none but still rendered, so a script click on it posts back like a
        ''' normal click, and inside UpdatePanel2 that postback is partial.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBTNpopup() As Button
            Dim button As New Button()
            BTNpopup = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "BTNpopup"
            CType(button, IAttributeAccessor).SetAttribute("Style", "display: none;")
            button.Text = "Button"
            Return button
        End Function

        ''' <summary>
        ''' UseSubmitBehavior False renders an input of type button that posts back through script,
        ''' so pressing Enter in a text box does not trigger Close.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmdClose() As Button
            Dim button As New Button()
            cmdClose = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "cmdClose"
            button.AccessKey = "O"
            button.ToolTip = "Click to close"
            CType(button, IAttributeAccessor).SetAttribute("Style", "width: 100px;  cursor: pointer; height : 35px; margin-right: 5px;")
            button.Text = "Close [Alt+O]"
            button.TabIndex = 14
            button.CssClass = "NewButton"
            button.UseSubmitBehavior = False
            Return button
        End Function

        ''' <summary>
        ''' Content of UpdatePanel2, in order: slice 12511+284 (continuing where the dialog's last
        ''' slice ended), the three hidden fields, the scrolling div with the repeater and remarks
        ''' dialog, the hidden popup button, slice 12795+263, then the Close button. The panel
        ''' re-renders all of these together.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal ctrl As Control)
            Dim slnoHidden, bagNoHidden, statusHidden As HtmlInputHidden
            Dim list As Repeater
            Dim remarksDiv As HtmlGenericControl
            Dim popupButton, closeButton As Button
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12511, 284, True))
            slnoHidden = __BuildControlhdnslno()
            parser.AddParsedSubObject(slnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            bagNoHidden = __BuildControlhdnbgno()
            parser.AddParsedSubObject(bagNoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            statusHidden = __BuildControlhdnStatus()
            parser.AddParsedSubObject(statusHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    <div style=""height: 100%; overflow: auto; border: 1px rgb(208, 210, 211) solid; width : 100%; box-sizing: border-box; padding: 10px;"">" & vbCrLf & "                        "))
            list = __BuildControlRptlist()
            parser.AddParsedSubObject(list)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        "))
            remarksDiv = __BuildControldivRemarks()
            parser.AddParsedSubObject(remarksDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    "))
            popupButton = __BuildControlBTNpopup()
            parser.AddParsedSubObject(popupButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12795, 263, True))
            closeButton = __BuildControlcmdClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' The panel instantiates its content template when it builds its children. With default
        ''' settings, postbacks from controls inside it are asynchronous and refresh only this
        ''' panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel2() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel2 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            panel.ID = "UpdatePanel2"
            Return panel
        End Function

        ''' <summary>
        ''' Form content in render order: the ScriptManager first, since the later UpdateProgress
        ''' and UpdatePanel need it. Then come the hidden "Refreshing...." div, the progress
        ''' indicator, slice 13058+287, the panel and the hidden overlay div.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim manager As ScriptManager
            Dim progress As UpdateProgress
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""div1"" class=""divLoadStatus"" style=""display: none; top: 40px"">" & vbCrLf & "            Refreshing...." & vbCrLf & "        </div>" & vbCrLf & vbCrLf & "        "))
            progress = __BuildControlupdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13058, 287, True))
            panel = __BuildControlUpdatePanel2()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                   <div id=""divOverlaymsg"" class=""ui-widget-overlay ui-front"" style=""display: none;""></div>" & vbCrLf & "        </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As bloodbank_pendingreturnedbags_aspx)
            ' Runs before any control is built, so culture settings apply to the whole tree,
            ' including the culture-aware conversions in the row bindings.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            ' Last resource slice, continuing from the form's slice (13058 + 287 = 13345). The
            ' closing body and html tags below end the page.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13345, 332, True))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters here. SetStringResourcePointer must come before __BuildControlTree,
        ''' because every CreateResourceBasedLiteralControl call reads through that pointer.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks Form, QueryString and Cookies for request validation, so a later read throws
            ' when a value looks like markup.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value that does not depend on the request; the page framework reads it
        ''' for this page type.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1238785785
        End Function

        ''' <summary>
        ''' Entry point for each request. The base page's processing does all the work, including
        ''' calling FrameworkInitialize above.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
