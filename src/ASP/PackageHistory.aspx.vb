' Builds the package history page's control tree on top of its code-behind base class. The tree
' has an XHTML head with styles and a form holding a ScriptManager, an UpdateProgress and an
' UpdatePanel. Inside the panel are a hospital list, a patient list, four page-level hidden fields
' and a Repeater of bookings. FrameworkInitialize drives the build: it points the page at the
' shared string resource and calls __BuildControlTree, which nests the builder methods from head
' to form to panel, then registers file dependencies and turns on request validation. Panel
' contents and repeater rows come from template methods that run only when the panel or repeater
' instantiates them, and each row's DataBinding handlers read booking columns from that row's
' DataItem.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Each top-level builder stores the control it creates in the matching base-class field
    ''' (cmbHospital, rptList, UpdatePanel1 and so on), which gives the code-behind its handle on
    ''' it. Controls built inside repeater rows are not stored in any field.
    ''' </summary>
    Public Class pp_packagehistory_aspx
        Inherits Global.PP_PackageHistory

        ''' <summary>
        ''' Set by the first constructed instance so the resource read and the dependency wrapping
        ''' happen once per application domain rather than once per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Shared page text. FrameworkInitialize hands it to SetStringResourcePointer so that every
        ''' CreateResourceBasedLiteralControl call can cut its span out of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the markup and code-behind paths, registered on every instance in
        ''' FrameworkInitialize so that the page is tied to changes in those two files.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Each request gets a new page object, so this runs per request, but only the first run
        ''' does the shared setup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, outside the shared-state check, because each page object
            ' needs its own virtual path to resolve relative URLs such as the stylesheet hrefs.
            Me.AppRelativeVirtualPath = "~/PP/PackageHistory.aspx"
            ' Later instances skip this block and reuse the shared resource and dependency
            ' objects.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 1 gives two slots: one for the markup file and one for its
                ' code-behind.
                Dim dependencies(1) As String
                dependencies(0) = "~/PP/PackageHistory.aspx"
                dependencies(1) = "~/PP/PackageHistory.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events, so a base-class handler runs
        ''' only if it is hooked explicitly, for example with a Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' http-equiv is written as a raw attribute; together with Content it declares UTF-8
            ' for the returned markup.
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            meta.Content = "text/html; charset=utf-8"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' The title text goes in as a literal child, so it renders verbatim between the title
            ' tags.
            parser.AddParsedSubObject(New LiteralControl("|| Patient Portal ||"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            ' A relative href, resolved against the page's own folder, which comes from
            ' AppRelativeVirtualPath set in the constructor.
            link.Href = "css/inner_css.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "css/responsive.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "CSS/buttons.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' Tells mobile browsers to lay out at device width with no initial zoom.
            meta.Name = "viewport"
            meta.Content = "width=device-width, initial-scale=1"
            Return meta
        End Function

        ''' <summary>
        ''' Assembles the head in render order: charset meta, title, three stylesheets, viewport
        ''' meta, then a block of resource text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' Because this is an HtmlHead, the page can expose it through Page.Header, so code can
            ' change the title or add styles at run time; a page accepts only one.
            Dim head As New HtmlHead("head")
            Dim contentMeta As HtmlMeta = __BuildControl__control3()
            Dim title As HtmlTitle
            Dim innerLink, responsiveLink, buttonsLink As HtmlLink
            Dim viewportMeta As HtmlMeta
            Dim parser As IParserAccessor = head
            ' Children render in the order they are added, so this sequence is the order of tags
            ' in the output head.
            parser.AddParsedSubObject(contentMeta)
            title = __BuildControl__control4()
            parser.AddParsedSubObject(title)
            innerLink = __BuildControl__control5()
            parser.AddParsedSubObject(innerLink)
            responsiveLink = __BuildControl__control6()
            parser.AddParsedSubObject(responsiveLink)
            buttonsLink = __BuildControl__control7()
            parser.AddParsedSubObject(buttonsLink)
            viewportMeta = __BuildControl__control8()
            parser.AddParsedSubObject(viewportMeta)
            ' Takes characters 0 through 1818 of the shared resource; True marks the span as
            ' ASCII-only. The later spans start at 1819, 2785 and 3085, each where the previous
            ' one ends (1819+966=2785, 2785+300=3085). The resource is therefore read in page
            ' order, and changing one length would shift every later offset.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1819, True))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("                    " & vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Loading..." & vbCrLf & "            </div>               " & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgress1() As UpdateProgress
            Dim progress As New UpdateProgress()
            UpdateProgress1 = progress
            ' Wrapping the method in a CompiledTemplateBuilder means __BuildControl__control9 runs
            ' each time UpdateProgress instantiates its template, not at this point.
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            progress.ID = "UpdateProgress1"
            ' Ties the indicator to UpdatePanel1 only, so asynchronous postbacks from any other
            ' panel do not show it.
            progress.AssociatedUpdatePanelID = "UpdatePanel1"
            Return progress
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbHospital() As DropDownList
            Dim list As New DropDownList()
            cmbHospital = list
            ' Applies any skin from the page's style sheet theme before the properties below are
            ' set, so those explicit settings take precedence over the skin.
            list.ApplyStyleSheetSkin(Me)
            list.ID = "cmbHospital"
            CType(list, IAttributeAccessor).SetAttribute("class", "input_option")
            ' Each hospital change posts the form. The list sits inside UpdatePanel1, so the post
            ' becomes a partial update, which is when the loading message appears.
            list.AutoPostBack = True
            Return list
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivHospital() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divHospital = div
            div.TemplateControl = Me
            CType(div, IAttributeAccessor).SetAttribute("class", "option_box")
            div.ID = "divHospital"
            Dim list As DropDownList
            Dim parser As IParserAccessor = div
            ' Static label markup, rendered before the list inside the same option_box div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <p>" & vbCrLf & "                        Hospital</p>" & vbCrLf & "                    "))
            list = __BuildControlcmbHospital()
            parser.AddParsedSubObject(list)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbPatient() As DropDownList
            Dim list As New DropDownList()
            ' The patient list has no AutoPostBack, so a patient change reaches the server only
            ' when something else posts the form.
            cmbPatient = list
            list.TemplateControl = Me
            list.ApplyStyleSheetSkin(Me)
            list.ID = "cmbPatient"
            CType(list, IAttributeAccessor).SetAttribute("class", "input_option")
            Return list
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidpbslno() As HtmlInputHidden
            ' The page-level hidden fields round-trip their values in the form across postbacks.
            ' Their IDs are unique at page level, unlike the row-level fields of the same names
            ' inside the repeater.
            Dim hidden As New HtmlInputHidden()
            hidpbslno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidpbslno"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidprslno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidprslno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidprslno"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidnewpat() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidnewpat = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidnewpat"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidMemberslno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidMemberslno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidMemberslno"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The header template body comes entirely from the shared resource (offset 1819, 966
            ' characters) rather than from inline strings.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1819, 966, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As DataBoundLiteralControl
            ' Two static strings and one bound slot render as static 0, bound 0, static 1: the row
            ' opens a tr and a td, writes the row number, then adds whitespace before the hidden
            ' inputs. The counts must match the indices used with SetStaticString and
            ' SetDataBoundString.
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                        <tr bgcolor=""#fcfcfc"">" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(1, vbCrLf & "                                ")
            ' The bound slot is filled only when the Repeater data-binds the item; without a
            ' DataBind call it renders empty.
            AddHandler literal.DataBinding, AddressOf __DataBind__control13
            Return literal
        End Function

        Public Sub __DataBind__control13(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based and counts normal and alternating items alike, so the first
            ' row shows 1, the second 2, and so on without gaps.
            literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidPbcslno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control14
            Return hidden
        End Function

        Public Sub __DataBinding__control14(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' DataItem is indexed by column name through late binding, so this works for any row
            ' object with a string indexer, such as DataRowView; a missing column raises an error
            ' during DataBind.
            hidden.Value = Convert.ToString(container.DataItem("PBC_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidPrslno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control15
            Return hidden
        End Function

        Public Sub __DataBinding__control15(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' Carries the row's PR_SLNO value in the form, alongside PBC_SLNO, so both keys post
            ' back with the row.
            hidden.Value = Convert.ToString(container.DataItem("PR_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidnewpat"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control16
            Return hidden
        End Function

        Public Sub __DataBinding__control16(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' Row-level copy of PTC_NEWPATIENT, distinct from the page-level hidnewpat field
            ' because this one lives inside the item's naming container.
            hidden.Value = Convert.ToString(container.DataItem("PTC_NEWPATIENT"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidcancel"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control17
            Return hidden
        End Function

        Public Sub __DataBinding__control17(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' Raw cancel flag for the row; the visible badge below is derived from the same
            ' column.
            hidden.Value = Convert.ToString(container.DataItem("PBC_CANCEL"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As DataBoundLiteralControl
            ' Three static strings around two bound slots. They close the index cell, open the
            ' package cell for the package name, close it, open the date cell for the booking
            ' date, then add whitespace before hidBookDt.
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(2, vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control18
            Return literal
        End Function

        Public Sub __DataBind__control18(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' StrConv with ProperCase capitalises the first letter of each word and lowercases the
            ' rest, so "KNEE REPLACEMENT PLAN" shows as "Knee Replacement Plan".
            literal.SetDataBoundString(0, Convert.ToString(StrConv(container.DataItem("PPC_PACKAGEPORTALNAME"), VbStrConv.ProperCase), CultureInfo.CurrentCulture))
            ' The format gives a two-digit day, a two-digit month and a four-digit year. The "/"
            ' is the current culture's date separator, so the separator that appears follows the
            ' culture set in InitializeCulture.
            literal.SetDataBoundString(1, Convert.ToString(DataBinder.Eval(container.DataItem, "PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidBookDt"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control19
            Return hidden
        End Function

        Public Sub __DataBinding__control19(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' The same formatted date is kept in hidBookDt so that it posts back with the row,
            ' apart from the visible cell text.
            hidden.Value = Convert.ToString(DataBinder.Eval(container.DataItem, "PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As DataBoundLiteralControl
            ' The static strings close the date cell, open the patient cell, open the narrow 5%
            ' status cell, then open the action cell. The item template's closing literal ends
            ' that last cell.
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 5%;"">" & vbCrLf & "                                ")
            literal.SetStaticString(2, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control20
            Return literal
        End Function

        Public Sub __DataBind__control20(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Trailing dots on the alias are trimmed before a single dot is added back. An alias
            ' of "Mr." or "Mr" with name "ALPHA BETA" both give "Mr.Alpha Beta", with no space
            ' after the dot.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("SAC_ALIAS").ToString.TrimEnd("."c) + "." + StrConv(container.DataItem("PTC_PTNAME"), VbStrConv.ProperCase), CultureInfo.CurrentCulture))
            ' Only a PBC_CANCEL value equal to "N" gives the Active badge; any other value, such
            ' as "Y", shows Cancelled. The span markup is written into the cell as raw HTML.
            literal.SetDataBoundString(1, Convert.ToString(If(container.DataItem("PBC_CANCEL") = "N", "<span class='Legend LGBorder Visit' style='padding: 4px;'><b>Active</b></span>", "<span class='Legend LGBorder Cancel' style='padding: 4px;'><b>Cancelled</b></span>"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            div.TemplateControl = Me
            ' The cancel action is a styled div, not a server button, so it raises no server-side
            ' event of its own.
            CType(div, IAttributeAccessor).SetAttribute("class", "ActionButton cancel")
            div.ID = "btnupdatecontact"
            CType(div, IAttributeAccessor).SetAttribute("style", "text-transform: capitalize;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    Cancel &nbsp;<img src=""img/No.png"" width=""20"" alt="""" />"))
            AddHandler div.DataBinding, AddressOf __DataBinding__control21
            Return div
        End Function

        Public Sub __DataBinding__control21(sender As Object, e As EventArgs)
            Dim div As HtmlGenericControl = CType(sender, HtmlGenericControl)
            Dim container As RepeaterItem = CType(div.BindingContainer, RepeaterItem)
            ' When BILLSTAT is "BL", the string "false" is chosen and CBool turns it into False,
            ' which hides the action; an invisible control renders no markup at all. Any other
            ' BILLSTAT value leaves the action visible.
            div.Visible = CBool(If(container.DataItem("BILLSTAT") = "BL", "false", "true"))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(__ctrl As Control)
            Dim indexLiteral As DataBoundLiteralControl = __BuildControl__control13()
            Dim pbcSlnoHidden, prSlnoHidden, newPatientHidden, cancelHidden As HtmlInputHidden
            Dim packageLiteral As DataBoundLiteralControl
            Dim bookDateHidden As HtmlInputHidden
            Dim patientLiteral As DataBoundLiteralControl
            Dim cancelButton As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(indexLiteral)
            pbcSlnoHidden = __BuildControl__control14()
            parser.AddParsedSubObject(pbcSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            prSlnoHidden = __BuildControl__control15()
            parser.AddParsedSubObject(prSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            newPatientHidden = __BuildControl__control16()
            parser.AddParsedSubObject(newPatientHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            cancelHidden = __BuildControl__control17()
            parser.AddParsedSubObject(cancelHidden)
            packageLiteral = __BuildControl__control18()
            parser.AddParsedSubObject(packageLiteral)
            bookDateHidden = __BuildControl__control19()
            parser.AddParsedSubObject(bookDateHidden)
            patientLiteral = __BuildControl__control20()
            parser.AddParsedSubObject(patientLiteral)
            cancelButton = __BuildControl__control21()
            parser.AddParsedSubObject(cancelButton)
            ' Closes the action cell and the row that the index literal opened.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As DataBoundLiteralControl
            ' Same layout as the ordinary row, except the row background is #f5f5f5, used for odd
            ' ItemIndex values.
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                        <tr bgcolor=""#f5f5f5"">" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(1, vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control23
            Return literal
        End Function

        Public Sub __DataBind__control23(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Numbering carries on from the ordinary rows: the alternating item at ItemIndex 1
            ' shows 2.
            literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidPbcslno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control24
            Return hidden
        End Function

        Public Sub __DataBinding__control24(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' Same binding as in the ordinary row, so the posted row key does not depend on
            ' whether the row is odd or even.
            hidden.Value = Convert.ToString(container.DataItem("PBC_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidPrslno"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control25
            Return hidden
        End Function

        Public Sub __DataBinding__control25(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("PR_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidnewpat"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control26
            Return hidden
        End Function

        Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("PTC_NEWPATIENT"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidcancel"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control27
            Return hidden
        End Function

        Public Sub __DataBinding__control27(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("PBC_CANCEL"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(2, vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control28
            Return literal
        End Function

        Public Sub __DataBind__control28(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Must match __DataBind__control18 so that package names and dates look the same on
            ' odd and even rows.
            literal.SetDataBoundString(0, Convert.ToString(StrConv(container.DataItem("PPC_PACKAGEPORTALNAME"), VbStrConv.ProperCase), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(DataBinder.Eval(container.DataItem, "PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidBookDt"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control29
            Return hidden
        End Function

        Public Sub __DataBinding__control29(sender As Object, e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' Same dd/MM/yyyy value as the visible date cell of this row.
            hidden.Value = Convert.ToString(DataBinder.Eval(container.DataItem, "PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 5%;"">" & vbCrLf & "                                ")
            literal.SetStaticString(2, vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control30
            Return literal
        End Function

        Public Sub __DataBind__control30(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Same alias and name joining as in the ordinary row: one dot, with the name in proper
            ' case.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("SAC_ALIAS").ToString.TrimEnd("."c) + "." + StrConv(container.DataItem("PTC_PTNAME"), VbStrConv.ProperCase), CultureInfo.CurrentCulture))
            ' Same badge rule: "N" gives Active, anything else gives Cancelled.
            literal.SetDataBoundString(1, Convert.ToString(If(container.DataItem("PBC_CANCEL") = "N", "<span class='Legend LGBorder Visit' style='padding: 4px;'><b>Active</b></span>", "<span class='Legend LGBorder Cancel' style='padding: 4px;'><b>Cancelled</b></span>"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            div.TemplateControl = Me
            CType(div, IAttributeAccessor).SetAttribute("class", "ActionButton cancel")
            div.ID = "btnupdatecontact"
            CType(div, IAttributeAccessor).SetAttribute("style", "text-transform: capitalize;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    Cancel &nbsp;<img src=""img/No.png"" width=""20"" alt="""" />"))
            AddHandler div.DataBinding, AddressOf __DataBinding__control31
            Return div
        End Function

        Public Sub __DataBinding__control31(sender As Object, e As EventArgs)
            Dim div As HtmlGenericControl = CType(sender, HtmlGenericControl)
            Dim container As RepeaterItem = CType(div.BindingContainer, RepeaterItem)
            ' Same BILLSTAT rule, so the cancel action is hidden on billed rows whether they are
            ' odd or even.
            div.Visible = CBool(If(container.DataItem("BILLSTAT") = "BL", "false", "true"))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(__ctrl As Control)
            Dim indexLiteral As DataBoundLiteralControl = __BuildControl__control23()
            Dim pbcSlnoHidden, prSlnoHidden, newPatientHidden, cancelHidden As HtmlInputHidden
            Dim packageLiteral As DataBoundLiteralControl
            Dim bookDateHidden As HtmlInputHidden
            Dim patientLiteral As DataBoundLiteralControl
            Dim cancelButton As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(indexLiteral)
            pbcSlnoHidden = __BuildControl__control24()
            parser.AddParsedSubObject(pbcSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            prSlnoHidden = __BuildControl__control25()
            parser.AddParsedSubObject(prSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            newPatientHidden = __BuildControl__control26()
            parser.AddParsedSubObject(newPatientHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            cancelHidden = __BuildControl__control27()
            parser.AddParsedSubObject(cancelHidden)
            packageLiteral = __BuildControl__control28()
            parser.AddParsedSubObject(packageLiteral)
            bookDateHidden = __BuildControl__control29()
            parser.AddParsedSubObject(bookDateHidden)
            patientLiteral = __BuildControl__control30()
            parser.AddParsedSubObject(patientLiteral)
            cancelButton = __BuildControl__control31()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control32(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The footer emits only whitespace and the closing table tag.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </table>" & vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptList() As Repeater
            Dim list As New Repeater()
            rptList = list
            list.TemplateControl = Me
            ' Four templates: header, item for even rows, alternating item for odd rows, and
            ' footer. No rows appear until the Repeater is data-bound.
            list.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            list.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
            list.AlternatingItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control22))
            list.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control32))
            list.ID = "rptList"
            Return list
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtndummy() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btndummy = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btndummy"
            ' Rendered as invisible buttons of type button, which do not submit the form when
            ' clicked.
            CType(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtndummy1() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btndummy1 = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btndummy1"
            CType(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim hospitalDiv As HtmlGenericControl
            Dim patientList As DropDownList
            Dim pbSlnoHidden, prSlnoHidden, newPatientHidden, memberSlnoHidden As HtmlInputHidden
            Dim list As Repeater
            Dim dummyButton, dummyButton1 As HtmlInputButton
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""content_box"">" & vbCrLf & "                <h2>" & vbCrLf & "                    Package History</h2>" & vbCrLf & "                "))
            hospitalDiv = __BuildControldivHospital()
            parser.AddParsedSubObject(hospitalDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""option_box"">" & vbCrLf & "                    <p>" & vbCrLf & "                        Patient</p>" & vbCrLf & "                    "))
            patientList = __BuildControlcmbPatient()
            parser.AddParsedSubObject(patientList)
            ' Resource span at offset 2785, 300 characters long, placed right after the patient
            ' list.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2785, 300, True))
            pbSlnoHidden = __BuildControlhidpbslno()
            parser.AddParsedSubObject(pbSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            prSlnoHidden = __BuildControlhidprslno()
            parser.AddParsedSubObject(prSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            newPatientHidden = __BuildControlhidnewpat()
            parser.AddParsedSubObject(newPatientHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            memberSlnoHidden = __BuildControlhidMemberslno()
            parser.AddParsedSubObject(memberSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            list = __BuildControlrptList()
            parser.AddParsedSubObject(list)
            ' Resource span at offset 3085, 1637 characters long, placed between the repeater and
            ' the two hidden buttons.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3085, 1637, True))
            dummyButton = __BuildControlbtndummy()
            parser.AddParsedSubObject(dummyButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            dummyButton1 = __BuildControlbtndummy1()
            parser.AddParsedSubObject(dummyButton1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            ' Everything in the content template belongs to the panel, so it is re-rendered on
            ' partial postbacks that the panel handles.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            panel.ID = "UpdatePanel1"
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim manager As ScriptManager
            Dim progress As UpdateProgress
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The ScriptManager is added first inside the form, because the UpdateProgress and
            ' UpdatePanel that follow need one on the page ahead of them.
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            progress = __BuildControlUpdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As pp_packagehistory_aspx)
            ' Runs before any control is created, so culture settings such as the date separator
            ' used by the row bindings are in place for the whole request.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The doctype and opening html tag are emitted as one literal ahead of the head.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, then the resource pointer is set, because the
            ' builders below call CreateResourceBasedLiteralControl, which reads from that
            ' resource.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Adds the shared, already wrapped dependency list to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks the request collections for validation, so form, query string or cookie values
            ' that look like markup raise an error when they are read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Fixed hash that identifies this page type to the framework, which uses it with view
            ' state; it stays constant across requests.
            Return -1370128215
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            ' Processing is left entirely to the base Page, which runs the lifecycle, including
            ' FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
