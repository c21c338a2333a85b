Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for the bed shift request form. It inherits NS_BedShiftingRequest, which holds
    ''' the control fields (txtPatientId, rptBedList, btSave and the others) that the build methods
    ''' below assign.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ns_bedshiftingrequest_aspx
        Inherits Global.NS_BedShiftingRequest
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' These Shared fields are filled once per application domain by the first instance and
        ''' then reused by every later request. __stringResource backs every WriteUTF8ResourceString
        ''' and CreateResourceBasedLiteralControl call below.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the resource read in the constructor. FrameworkInitialize passes it to
        ''' SetStringResourcePointer at offset 0 on every request. All offsets used below, from 0 in
        ''' the head to 42859 at the end of the update panel, are therefore measured from the start
        ''' of this one resource.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the two dependency paths. It is built once in the constructor and
        ''' registered again on each request by AddWrappedFileDependencies in FrameworkInitialize,
        ''' so the list is computed only once per application domain.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' ASP.NET creates a new page instance for each request, so this constructor runs every
        ''' time. Only the block guarded by __initialized is limited to the first instance; the
        ''' lines outside it repeat on each request.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Relative URLs such as "../css/NSStyle.css" and "../Img/Edit.png" resolve against
            ' this path, so "../" from ~/NS/ reaches folders at the application root.
            Me.AppRelativeVirtualPath = "~/NS/BedShiftingRequest.aspx"
            ' Later instances skip this branch and reuse the Shared values. Anything placed inside
            ' it therefore runs only once per application domain and cannot depend on the current
            ' request.
            If Not __initialized Then
                ' The resource holds the static text of the markup in one piece. The head render
                ' method writes slices of it by offset and length, and the body builds literal
                ' controls from further slices, so all of them need this read to happen first.
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) declares upper bound 1, which gives two slots. Adding a file
                ' means raising that bound.
                Dim dependencies(1) As String
                ' Entries are application-relative virtual paths. The first is the markup file
                ' itself, the same path the constructor gives AppRelativeVirtualPath, and the
                ' second is its code-behind file.
                dependencies(0) = "~/NS/BedShiftingRequest.aspx"
                dependencies(1) = "~/NS/BedShiftingRequest.aspx.vb"
                ' ASP.NET watches both listed files, and a change to either one invalidates this
                ' page type.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both Shared fields are assigned, so an instance that
                ' finds it True sees the resource and the dependency list already filled.
                __initialized = True
            End If
            ' ScriptTimeout counts seconds, so 30,000,000 / 86,400 is about 347 days. ASP.NET
            ' enforces it only when debug compilation is off. It is set by every instance, not
            ' only the first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not attached by name. The
        ''' code-behind must attach them with Handles or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the title with fixed text. It becomes Controls(0) of the head, the first child
        ''' that __Render__control2 renders, ahead of every link.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' The text is added as a LiteralControl child, which renders its text as given,
            ' without HTML encoding.
            parser.AddParsedSubObject(New LiteralControl("Jalvoria NS"))
            Return title
        End Function

        ''' <summary>
        ''' First stylesheet link, Controls(1) of the head. The five link builders differ only in
        ''' Href and in whether a type attribute is added.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            ' HtmlLink exposes only Href as a property, so rel and type go through
            ' IAttributeAccessor into its Attributes collection and are written out as attributes
            ' when the link renders.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Second stylesheet link, Controls(2) of the head, rendered directly after the first one.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Third stylesheet link, Controls(3) of the head, rendered before the fourth and fifth
        ''' links.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/NSStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Fourth link, Controls(4) of the head. Unlike the others it sets rel but no type
        ''' attribute. It is the last link written before the first static head block at offset 0.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        ''' <summary>
        ''' Fifth link, Controls(5) of the head. It is written only after the static block from 0 to
        ''' 528, so whatever that block holds comes before this link in the page.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Builds the head in a fixed order: the title first, then five links. __Render__control2
        ''' reaches them by index, so inserting or removing a child here shifts every index there.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' The head is created empty and then filled by the six calls below. Its tag name is
            ' passed explicitly, so it renders as a head element.
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            ' AddParsedSubObject appends to head.Controls in call order, and that order sets the
            ' indexes: the title is 0 and link1 to link5 are 1 to 5. These are exactly the indexes
            ' __Render__control2 expects.
            parser.AddParsedSubObject(title)
            Dim link1 As HtmlLink = __BuildControl__control4()
            parser.AddParsedSubObject(link1)
            Dim link2 As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(link2)
            Dim link3 As HtmlLink = __BuildControl__control6()
            parser.AddParsedSubObject(link3)
            Dim link4 As HtmlLink = __BuildControl__control7()
            parser.AddParsedSubObject(link4)
            Dim link5 As HtmlLink = __BuildControl__control8()
            parser.AddParsedSubObject(link5)
            ' The render delegate replaces the head's normal child rendering. A control added to
            ' head.Controls at run time is not written unless __Render__control2 renders it.
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return head
        End Function

        ''' <summary>
        ''' Writes the head children interleaved with static text from the string resource. Each
        ''' WriteUTF8ResourceString call takes an offset and a length, and the blocks are
        ''' contiguous: 0+528=528, 528+922=1450, 1450+645=2095, 2095+24786=26881, 26881+7345=34226.
        ''' </summary>
        Private Sub __Render__control2(__w As HtmlTextWriter, parameterContainer As Control)
            ' Rendering goes by position, not by ID. With fewer than six children, the later index
            ' reads would throw ArgumentOutOfRangeException, and a reordered head would place
            ' links on the wrong side of the static text.
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            ' This block sits between the fourth link (Controls(4)) and the fifth (Controls(5)).
            ' Moving a link in __BuildControl__control2 moves it across this text.
            Me.WriteUTF8ResourceString(__w, 0, 528, True)
            parameterContainer.Controls(5).RenderControl(__w)
            ' The second static block, 528 to 1450, follows the fifth link and ends where the
            ' first encoded From value goes in. Changing the markup changes this block's length
            ' and every offset after it.
            Me.WriteUTF8ResourceString(__w, 528, 922, True)
            ' "From" is written into script text. JavaScriptStringEncode escapes quotes,
            ' backslashes and control characters so the value cannot end the surrounding string
            ' literal, and it adds no quotes of its own. A missing value (Nothing) becomes an
            ' empty string. Request("From") searches QueryString, then Form, then Cookies, then
            ' ServerVariables.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("From")))
            ' Third block, 1450 to 2095. It lies between the From value and the CallFrom value, so
            ' the two query values always appear in that order in the output.
            Me.WriteUTF8ResourceString(__w, 1450, 645, True)
            ' Because Request.ValidateInput was called in FrameworkInitialize, a "CallFrom" value
            ' that looks like markup raises HttpRequestValidationException on this read instead of
            ' reaching the script.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' The longest block, 24786 long, spans 2095 to 26881 and separates the CallFrom value
            ' from the second From value.
            Me.WriteUTF8ResourceString(__w, 2095, 24786, True)
            ' "From" is written a second time in a later script block, with the same encoding as
            ' the first.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("From")))
            ' Last head block, 26881 to 34226. The first body slice, the bed list header in
            ' __BuildControl__control11, begins exactly at 34226, so the head and body slices form
            ' one unbroken run through the resource.
            Me.WriteUTF8ResourceString(__w, 26881, 7345, True)
        End Sub

        ''' <summary>
        ''' Every builder of a named control follows one pattern: create the control, store it in
        ''' the matching inherited field, set its properties and return it. Code-behind reaches the
        ''' controls through those fields once FrameworkInitialize has built the tree.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            ' The ScriptManager is added to the form ahead of UpdateProgress and UpdatePanel1.
            ' ASP.NET AJAX requires it to precede every control that depends on it.
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(__ctrl As Control)
            ' Template body for the progress display. It holds only one literal, so there is
            ' nothing in it to data-bind or to find with FindControl.
            Dim parser As IParserAccessor = __ctrl
            ' The markup is written as it stands. It uses the same divNormalMessage class as the
            ' divMessage element outside the update panel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' With no AssociatedUpdatePanelID set, this progress template appears for any asynchronous
        ''' postback on the page. That includes the LoadButton trigger and the ChkSel postbacks from
        ''' inside UpdatePanel1.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            ' The UpdateProgress keeps its default DisplayAfter of 500 milliseconds, so the
            ' message appears only when an asynchronous postback lasts longer than half a second.
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            ' CompiledTemplateBuilder wraps the method as an ITemplate. Each time the template is
            ' instantiated, __BuildControl__control9 runs against the container it is given.
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPatientId() As HtmlInputText
            ' On postback, HtmlInputText reads its posted value back into Value, so code-behind
            ' sees whatever was typed in this box.
            Dim txt As New HtmlInputText()
            txtPatientId = txt
            ' TemplateControl links the control to this page, which it uses when it resolves
            ' relative URLs.
            txt.TemplateControl = Me
            CType(txt, IAttributeAccessor).SetAttribute("type", "text")
            ' In browser tab order, elements with a positive tabindex come first in increasing
            ' order and tabindex 0 follows them. So txtsearch (1), txtremarks (2) and btSave (4)
            ' are reached before this field.
            CType(txt, IAttributeAccessor).SetAttribute("tabindex", "0")
            txt.ID = "txtPatientId"
            ' MaxLength becomes the HTML maxlength attribute, which only limits typing in the
            ' browser. Posted values are not truncated on the server.
            txt.MaxLength = 10
            CType(txt, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(txt, IAttributeAccessor).SetAttribute("style", "width: 49%;")
            ' Setting Name on an HtmlInputControl has no effect. The rendered name is the
            ' control's UniqueID, and posted data arrives under that key.
            txt.Name = "txtPatientId"
            Return txt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_ID() As HtmlGenericControl
            ' Display-only div for the patient ID. Server code can set its text, but a div never
            ' posts a value, so its content does not come back to the server as form data.
            Dim div As New HtmlGenericControl("div")
            Div_Patient_ID = div
            div.TemplateControl = Me
            div.ID = "Div_Patient_ID"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_Name() As HtmlGenericControl
            ' Display div for the patient name. It carries the same bold inline style as the other
            ' patient detail divs.
            Dim div As New HtmlGenericControl("div")
            Div_Patient_Name = div
            div.TemplateControl = Me
            div.ID = "Div_Patient_Name"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Doctor_Name() As HtmlGenericControl
            ' Display div for the doctor name. The doctor code sits next to it in Div_Doctor_Code,
            ' which, unlike this div, is posted back.
            Dim div As New HtmlGenericControl("div")
            Div_Doctor_Name = div
            div.TemplateControl = Me
            div.ID = "Div_Doctor_Name"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        ''' <summary>
        ''' Despite the Div_ prefix this is a hidden input. Its value starts empty and is posted
        ''' back with the form, unlike the display divs around it, whose content is never posted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Doctor_Code() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            Div_Doctor_Code = hid
            hid.TemplateControl = Me
            ' HtmlInputHidden already renders type hidden, so this attribute only repeats it.
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "Div_Doctor_Code"
            hid.Value = ""
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_IP_Number() As HtmlGenericControl
            ' Display div for the IP number. It is written right after resource block 39540 to
            ' 39805 in the panel content.
            Dim div As New HtmlGenericControl("div")
            Div_IP_Number = div
            div.TemplateControl = Me
            div.ID = "Div_IP_Number"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Admission_Date() As HtmlGenericControl
            ' Display div for the admission date, placed in the cell after the Admission Date
            ' label.
            Dim div As New HtmlGenericControl("div")
            Div_Admission_Date = div
            div.TemplateControl = Me
            div.ID = "Div_Admission_Date"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_BedShift_Shift_Date() As HtmlGenericControl
            ' Display div for the shift request date, the last of the patient detail divs before
            ' the bed list.
            Dim div As New HtmlGenericControl("div")
            Div_BedShift_Shift_Date = div
            div.TemplateControl = Me
            div.ID = "Div_BedShift_Shift_Date"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The bed list header comes from the resource block that starts at 34226, directly
            ' after the last head block, and runs for 1990 characters (to 36216).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34226, 1990, True))
        End Sub

        ''' <summary>
        ''' Bed list row: each control from here to __BuildControl__control26 binds one column of
        ''' the current data row through its RepeaterItem.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As Label
            ' ApplyStyleSheetSkin applies any StyleSheetTheme skin for Label before the properties
            ' below are set, so values set here or later in code override the skin.
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblSlNo"
            ' The item template runs once per repeater item, so each row gets its own label and
            ' its own subscription to this handler.
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control13
            Return lbl
        End Function

        Public Sub __DataBinding__control13(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            ' BindingContainer is the RepeaterItem that owns the label. DataItem is read
            ' late-bound by column name, so a row source without that column throws when DataBind
            ' reaches this label.
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' The column name "SL_N0" is used exactly as it stands. A DBNull value becomes an
            ' empty string through Convert.ToString.
            lbl.Text = Convert.ToString(item.DataItem("SL_N0"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblRoom"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control14
            Return lbl
        End Function

        Public Sub __DataBinding__control14(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' IIf evaluates both branches, so item.DataItem("RMC_DESC").ToString() runs even when
            ' the value is DBNull. DBNull.ToString returns an empty string, so the result is ""
            ' either way and nothing throws.
            lbl.Text = Convert.ToString(IIf(IsDBNull(item.DataItem("RMC_DESC")), "", item.DataItem("RMC_DESC").ToString()), CultureInfo.CurrentCulture)
            ' data-currbed on this label holds the room description. The same attribute on
            ' lblBedNo holds BD_CODE, so script reading data-currbed gets different data depending
            ' on which span it reads.
            CType(lbl, IAttributeAccessor).SetAttribute("data-currbed", Convert.ToString(IIf(IsDBNull(item.DataItem("RMC_DESC")), "", item.DataItem("RMC_DESC").ToString()), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblBedNo"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control15
            Return lbl
        End Function

        Public Sub __DataBinding__control15(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Convert.ToString(item.DataItem("BED_NO"), CultureInfo.CurrentCulture)
            ' The label shows BED_NO but carries BD_CODE in data-currbed, the same code that
            ' HidBedCode posts back.
            CType(lbl, IAttributeAccessor).SetAttribute("data-currbed", Convert.ToString(item.DataItem("BD_CODE"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            ' Each RepeaterItem is a naming container, so HidBedCode gets a distinct name and id
            ' in every row, and each row posts its own value.
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "HidBedCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control16
            Return hid
        End Function

        Public Sub __DataBinding__control16(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' Holds the same BD_CODE as data-currbed on lblBedNo in this row. Script can read the
            ' code from either place, but only this input carries it back on postback.
            hid.Value = Convert.ToString(item.DataItem("BD_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblAllocatedFor"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control17
            Return lbl
        End Function

        Public Sub __DataBinding__control17(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' Only the exact value "B" shows "By Stander". Any other value, including an empty
            ' string, shows "Patient". The raw code goes to data-occupby and to hidOccupyBy, so
            ' script and postback see the code rather than the text.
            lbl.Text = Convert.ToString(IIf(item.DataItem("RMC_OCCUPBY") = "B", "By Stander", "Patient"), CultureInfo.CurrentCulture)
            CType(lbl, IAttributeAccessor).SetAttribute("data-occupby", Convert.ToString(item.DataItem("RMC_OCCUPBY"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidOccupyBy"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control18
            Return hid
        End Function

        Public Sub __DataBinding__control18(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' Carries the raw RMC_OCCUPBY value. A row whose label reads By Stander posts "B", and
            ' a row labelled Patient posts whatever other code it had.
            hid.Value = Convert.ToString(item.DataItem("RMC_OCCUPBY"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblAllocatedDate"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control19
            Return lbl
        End Function

        Public Sub __DataBinding__control19(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' A new GenFunction is created for every bound row.
            Dim gen As New Global.GenFunction()
            ' CDate throws InvalidCastException when RMD_OCCUPDATE is DBNull, so every bed row
            ' needs an occupation date.
            lbl.Text = Convert.ToString(gen.GetDateString(CDate(item.DataItem("RMD_OCCUPDATE")), "dd/MM/yyyy"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblRoomType"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control20
            Return lbl
        End Function

        Public Sub __DataBinding__control20(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' Shows Room_Type as text. The matching RT_CODE sits in HidRoomTypeCode in the same
            ' cell, so the shown text and the posted code come from different columns of one row.
            lbl.Text = Convert.ToString(item.DataItem("Room_Type"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "HidRoomTypeCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control21
            Return hid
        End Function

        Public Sub __DataBinding__control21(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' RT_CODE is the room type code that pairs with the Room_Type text in the label above
            ' it.
            hid.Value = Convert.ToString(item.DataItem("RT_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblNurStation"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control22
            Return lbl
        End Function

        Public Sub __DataBinding__control22(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' Shows Nur_Station. Its code NS_CODE goes into HidNurCode in the same cell.
            lbl.Text = Convert.ToString(item.DataItem("Nur_Station"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "HidNurCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control23
            Return hid
        End Function

        Public Sub __DataBinding__control23(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("NS_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblRoomCategory"
            AddHandler lbl.DataBinding, AddressOf __DataBinding__control24
            Return lbl
        End Function

        Public Sub __DataBinding__control24(sender As Object, e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            ' Shows Room_Categoryname. The code Room_CategoryCode goes into hidCategoryCode in the
            ' same cell.
            lbl.Text = Convert.ToString(item.DataItem("Room_Categoryname"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidCategoryCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control25
            Return hid
        End Function

        Public Sub __DataBinding__control25(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("Room_CategoryCode"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As CheckBox
            Dim chk As New CheckBox()
            chk.TemplateControl = Me
            chk.ApplyStyleSheetSkin(Me)
            chk.ID = "ChkSel"
            ' With AutoPostBack, ASP.NET places the custom onclick text "mutex(this);" ahead of
            ' its own postback call. The client handler therefore runs before the postback, which
            ' is asynchronous because the checkbox lives inside UpdatePanel1.
            chk.AutoPostBack = True
            ' A CheckBox with a CssClass renders a span around its input and puts the class on
            ' that span. The selector .mutcheckbox therefore matches the span, not the input
            ' itself.
            chk.CssClass = "mutcheckbox"
            CType(chk, IAttributeAccessor).SetAttribute("onclick", "mutex(this);")
            AddHandler chk.DataBinding, AddressOf __DataBinding__control26
            Return chk
        End Function

        Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
            Dim chk As CheckBox = CType(sender, CheckBox)
            ' Attributes set through IAttributeAccessor also render on that wrapping span, except
            ' onclick, which moves to the input. In mutex(this), this is the input, so data-slno
            ' sits on its parent element.
            Dim item As RepeaterItem = CType(chk.BindingContainer, RepeaterItem)
            ' RM_SLNO reaches the client only as the data-slno attribute on the rendered checkbox.
            CType(chk, IAttributeAccessor).SetAttribute("data-slno", Convert.ToString(item.DataItem("RM_SLNO"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The literals carry the <tr>, <td> and </td> tags. The cell order is: serial, room,
            ' bed plus HidBedCode, allocated for plus hidOccupyBy, allocated date, room type plus
            ' HidRoomTypeCode, nursing station plus HidNurCode, category plus hidCategoryCode, and
            ' the select checkbox. Reordering the calls below reorders the columns.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""text-align:center"">" & vbCrLf & "                                        "))
            ' The serial label goes in the first, centred cell, which the literal just above
            ' opens.
            Dim slNoLabel As Label = __BuildControl__control13()
            parser.AddParsedSubObject(slNoLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim roomLabel As Label = __BuildControl__control14()
            parser.AddParsedSubObject(roomLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim bedNoLabel As Label = __BuildControl__control15()
            parser.AddParsedSubObject(bedNoLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim bedCodeHidden As HtmlInputHidden = __BuildControl__control16()
            parser.AddParsedSubObject(bedCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim allocatedForLabel As Label = __BuildControl__control17()
            parser.AddParsedSubObject(allocatedForLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim occupyByHidden As HtmlInputHidden = __BuildControl__control18()
            parser.AddParsedSubObject(occupyByHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim allocatedDateLabel As Label = __BuildControl__control19()
            parser.AddParsedSubObject(allocatedDateLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim roomTypeLabel As Label = __BuildControl__control20()
            parser.AddParsedSubObject(roomTypeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim roomTypeCodeHidden As HtmlInputHidden = __BuildControl__control21()
            parser.AddParsedSubObject(roomTypeCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim nurStationLabel As Label = __BuildControl__control22()
            parser.AddParsedSubObject(nurStationLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim nurCodeHidden As HtmlInputHidden = __BuildControl__control23()
            parser.AddParsedSubObject(nurCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            Dim roomCategoryLabel As Label = __BuildControl__control24()
            parser.AddParsedSubObject(roomCategoryLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim categoryCodeHidden As HtmlInputHidden = __BuildControl__control25()
            parser.AddParsedSubObject(categoryCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""padding-left:5px"">" & vbCrLf & "                                        "))
            Dim selectCheck As CheckBox = __BuildControl__control26()
            parser.AddParsedSubObject(selectCheck)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                <tbody>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The footer emits only "</table>". The opening table markup has to come from the
            ' header block.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </table>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptBedList() As Repeater
            ' The templates are instantiated when rptBedList is data-bound and, on postback, when
            ' its items are rebuilt from view state. The header and footer appear once each, and
            ' the item template once per row.
            Dim rpt As New Repeater()
            rptBedList = rpt
            rpt.TemplateControl = Me
            ' The header slice holds the table opening, each item writes one row and the footer
            ' closes the table, so the three templates make valid markup only together.
            rpt.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            rpt.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
            rpt.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control27))
            rpt.ID = "rptBedList"
            Return rpt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtsearch() As HtmlInputText
            ' Search box placed after the bed list in the panel. It has no server event of its
            ' own, and its posted text is read through Value like any HtmlInputText.
            Dim txt As New HtmlInputText()
            txtsearch = txt
            txt.TemplateControl = Me
            CType(txt, IAttributeAccessor).SetAttribute("type", "text")
            txt.Name = "search"
            txt.ID = "txtsearch"
            CType(txt, IAttributeAccessor).SetAttribute("class", "input_single2")
            CType(txt, IAttributeAccessor).SetAttribute("placeholder", "Search Room Type / Admission Category")
            ' tabindex 1 is the lowest positive value on the page, so this box is the first field
            ' reached with the Tab key.
            CType(txt, IAttributeAccessor).SetAttribute("tabindex", "1")
            Return txt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_BedShift_Room_Type() As HtmlGenericControl
            ' Text that script places in this div is not posted. Only the hidden inputs after it,
            ' such as Hid_Room_Type and hidRtype, carry values back to the server.
            Dim div As New HtmlGenericControl("div")
            Div_BedShift_Room_Type = div
            div.TemplateControl = Me
            div.ID = "Div_BedShift_Room_Type"
            CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            ' The !important rules in this inline style win over the bedshift_popup_txt2 class for
            ' width, colour and weight.
            CType(div, IAttributeAccessor).SetAttribute("style", "width:50% !important;color:black !important;font-weight:100 !important")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Room_Type() As HtmlInputHidden
            ' First of four hidden inputs after the room type div. They render empty and post
            ' whatever script or server code has placed in them.
            Dim hid As New HtmlInputHidden()
            Hid_Room_Type = hid
            hid.TemplateControl = Me
            hid.ID = "Hid_Room_Type"
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidRtype() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hidRtype = hid
            hid.TemplateControl = Me
            hid.ID = "hidRtype"
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidRTypeICU() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hidRTypeICU = hid
            hid.TemplateControl = Me
            hid.ID = "hidRTypeICU"
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidCommnOccupType() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            ' hidCommnOccupType is the last of the four inputs. Resource block 40865 to 41225
            ' follows it and leads into the category section.
            hidCommnOccupType = hid
            hid.TemplateControl = Me
            hid.ID = "hidCommnOccupType"
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_BedShift_Room_Category() As HtmlGenericControl
            ' Category display div, built the same way as the room type div. Its values reach the
            ' server only through Hid_Room_CategoryCode and HidRcategory.
            Dim div As New HtmlGenericControl("div")
            Div_BedShift_Room_Category = div
            div.TemplateControl = Me
            div.ID = "Div_BedShift_Room_Category"
            CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            CType(div, IAttributeAccessor).SetAttribute("style", "width:50% !important;color:black !important;font-weight:100 !important")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return div
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Room_CategoryCode() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            Hid_Room_CategoryCode = hid
            hid.TemplateControl = Me
            hid.ID = "Hid_Room_CategoryCode"
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHidRcategory() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            HidRcategory = hid
            hid.TemplateControl = Me
            hid.ID = "HidRcategory"
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtremarks() As HtmlTextArea
            ' Remarks box. HtmlTextArea reads its posted text into Value, where code-behind finds
            ' it after postback.
            Dim area As New HtmlTextArea()
            txtremarks = area
            area.TemplateControl = Me
            area.ID = "txtremarks"
            CType(area, IAttributeAccessor).SetAttribute("tabindex", "2")
            CType(area, IAttributeAccessor).SetAttribute("style", "resize: none; width: 100%; height: 50px;")
            ' The browser enforces maxlength on a textarea. The server accepts whatever length is
            ' posted.
            CType(area, IAttributeAccessor).SetAttribute("maxlength", "100")
            Return area
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidRequestNo() As HtmlInputHidden
            ' Page-level request number. It is separate from the hidreqNo inputs inside each
            ' history row, which have their own naming containers.
            Dim hid As New HtmlInputHidden()
            hidRequestNo = hid
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidRequestNo"
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidPaCode() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hidPaCode = hid
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidPaCode"
            Return hid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidMode() As HtmlInputHidden
            ' hidMode renders empty and is posted with the form like the other page-level hidden
            ' inputs.
            Dim hid As New HtmlInputHidden()
            hidMode = hid
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidMode"
            Return hid
        End Function

        ''' <summary>
        ''' The header cell here and the item cell in __BuildControl__control32 both use the ID
        ''' "tdAssessment". The header and each item are separate RepeaterItem naming containers, so
        ''' the IDs do not collide on the server.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlTableCell
            ' HtmlTableCell("th") renders a th element. As a server control, it lets code-behind
            ' hide or change the column through the header item.
            Dim cell As New HtmlTableCell("th")
            cell.TemplateControl = Me
            cell.ID = "tdAssessment"
            CType(cell, IAttributeAccessor).SetAttribute("style", "width:10%;")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            Assessment Status" & vbCrLf & "                                            "))
            Return cell
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The history header is split around the Assessment Status cell. Its resource blocks
            ' continue the chain: 36216+871=37087, then 37087+1392=38479.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(36216, 871, True))
            Dim cell As HtmlTableCell = __BuildControl__control29()
            parser.AddParsedSubObject(cell)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(37087, 1392, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As DataBoundLiteralControl
            ' DataBoundLiteralControl(4, 3) interleaves four static strings with three bound ones
            ' in this order: static 0, bound 0, static 1, bound 1, static 2, bound 2, static 3.
            Dim literal As New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            ' Static string 0 opens the row and its 2% serial cell. String 1 closes that cell and
            ' opens the 7% request number cell, and string 2 opens the 10% date cell.
            literal.SetStaticString(0, vbCrLf & "                                <tr class=""trtblMasterItems"">" & vbCrLf & "                                    <td style=""width:2%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, "   " & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:7%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:10%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control31
            Return literal
        End Function

        Public Sub __DataBind__control31(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first row shows 1.
            literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' ReqNo shows here and also goes to hidreqNo and to the CommandArgument of imgView in
            ' the same row.
            literal.SetDataBoundString(1, Convert.ToString(item.DataItem("ReqNo"), CultureInfo.CurrentCulture))
            ' Uses a fixed invariant format with a 12-hour clock, so a request at 14:05:09 shows
            ' its time as "02:05:09 PM". CDate throws on DBNull, so RequestDate must be set.
            literal.SetDataBoundString(2, Convert.ToString(CDate(item.DataItem("RequestDate")).ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As DataBoundLiteralControl
            ' One bound string sits between two whitespace strings, so the status text is the only
            ' content of the server-side tdAssessment cell.
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.SetStaticString(0, vbCrLf & "                                        ")
            literal.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control33
            Return literal
        End Function

        Public Sub __DataBind__control33(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' "P" shows Pending, "C" shows Confirmed, and every other value shows Cancelled. The
            ' raw code is also posted through hidAssetStatus.
            literal.SetDataBoundString(0, Convert.ToString(IIf(item.DataItem("AssetStatus") = "P", "Pending", IIf(item.DataItem("AssetStatus") = "C", "Confirmed", "Cancelled")), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As HtmlTableCell
            ' Item cell with the same ID as the header th. It renders as td and keeps the 10%
            ' width that the header gives the column.
            Dim cell As New HtmlTableCell("td")
            cell.TemplateControl = Me
            cell.ID = "tdAssessment"
            CType(cell, IAttributeAccessor).SetAttribute("style", "width:10%;")
            Dim literal As DataBoundLiteralControl = __BuildControl__control33()
            Dim parser As IParserAccessor = cell
            ' The status literal is the cell's only child, so the cell's inner text is exactly the
            ' bound status.
            parser.AddParsedSubObject(literal)
            Return cell
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' This literal opens the IP status cell but does not close it. The hidden inputs added
            ' after it sit inside that cell, and __BuildControl__control50 starts by closing it.
            literal.SetStaticString(0, vbCrLf & "                                    <td style=""width:10%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, vbCrLf & "                                        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control34
            Return literal
        End Function

        Public Sub __DataBind__control34(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' There are only two outcomes: "P" shows Pending and every other value shows
            ' Confirmed. Unlike AssetStatus, this column never shows Cancelled.
            literal.SetDataBoundString(0, Convert.ToString(IIf(item.DataItem("IpStatus") = "P", "Pending", "Confirmed"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Each history row carries its key values in hidden inputs. Their rendered names are
            ' prefixed by the repeater item, so code-behind reaches them through the RepeaterItem
            ' with FindControl and these IDs.
            hid.ID = "hidreqNo"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control35
            Return hid
        End Function

        Public Sub __DataBinding__control35(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("ReqNo"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidReqDate"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control36
            Return hid
        End Function

        Public Sub __DataBinding__control36(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' hidReqDate is converted with the server's current culture. Its text can therefore
            ' differ from the fixed "dd/MM/yyyy hh:mm:ss tt" shown in the row, and code that
            ' parses it back must use the same culture.
            hid.Value = Convert.ToString(item.DataItem("RequestDate"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Posts the raw AssetStatus, for example "P" for a row that shows Pending.
            hid.ID = "hidAssetStatus"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control37
            Return hid
        End Function

        Public Sub __DataBinding__control37(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("AssetStatus"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Posts the raw IpStatus. A row that shows Confirmed may hold any code other than "P",
            ' so this value is the one that tells those codes apart.
            hid.ID = "hidIPStatus"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control38
            Return hid
        End Function

        Public Sub __DataBinding__control38(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("IpStatus"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Holds BD_CODE for the history row, the same column that HidBedCode and data-currbed
            ' carry in the bed list.
            hid.ID = "hidBedCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control39
            Return hid
        End Function

        Public Sub __DataBinding__control39(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("BD_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidRTCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control40
            Return hid
        End Function

        Public Sub __DataBinding__control40(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("RT_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            ' RC_CODE is posted next to RT_CODE from the input above. The row also carries
            ' BSC_REQRTCODE and BSC_REQRCCODE separately in the next two inputs, so both pairs of
            ' codes come back on postback.
            hid.ID = "hidRCCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control41
            Return hid
        End Function

        Public Sub __DataBinding__control41(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("RC_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidReqRtCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control42
            Return hid
        End Function

        Public Sub __DataBinding__control42(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("BSC_REQRTCODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidReqRcCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control43
            Return hid
        End Function

        Public Sub __DataBinding__control43(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            hid.Value = Convert.ToString(item.DataItem("BSC_REQRCCODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control44() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidOccupType"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control44
            Return hid
        End Function

        Public Sub __DataBinding__control44(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' BSC_OCCUPTYPE reaches the client only through this input. No cell of the row shows
            ' it.
            hid.Value = Convert.ToString(item.DataItem("BSC_OCCUPTYPE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidRoomCatName"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control45
            Return hid
        End Function

        Public Sub __DataBinding__control45(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' ROOMCATNAME is posted here and also shown as the fourth bound string of
            ' __BuildControl__control50.
            hid.Value = Convert.ToString(item.DataItem("ROOMCATNAME"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control46() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "HidRoomTypeName"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control46
            Return hid
        End Function

        Public Sub __DataBinding__control46(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' HidRoomTypeName posts ROOMTYPENAME, the same text shown as the third bound string of
            ' __BuildControl__control50.
            hid.Value = Convert.ToString(item.DataItem("ROOMTYPENAME"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidRemarks"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control47
            Return hid
        End Function

        Public Sub __DataBinding__control47(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' Remarks reach the client only through this hidden input. No cell of the row displays
            ' BSC_REMARKS.
            hid.Value = Convert.ToString(item.DataItem("BSC_REMARKS"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control48() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            hid.ID = "hidShiftStatus"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control48
            Return hid
        End Function

        Public Sub __DataBinding__control48(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' ShiftStatus is posted, but no cell of the row shows it.
            hid.Value = Convert.ToString(item.DataItem("ShiftStatus"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control49() As HtmlInputHidden
            Dim hid As New HtmlInputHidden()
            hid.TemplateControl = Me
            CType(hid, IAttributeAccessor).SetAttribute("type", "hidden")
            ' This row-level hidPaCode shares its ID with the page-level hidPaCode. The
            ' RepeaterItem naming container keeps the two apart, so the row's value is reached
            ' through its item.
            hid.ID = "hidPaCode"
            AddHandler hid.DataBinding, AddressOf __DataBinding__control49
            Return hid
        End Function

        Public Sub __DataBinding__control49(sender As Object, e As EventArgs)
            Dim hid As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hid.BindingContainer, RepeaterItem)
            ' PAN_CODE is the row's value for its own hidPaCode input.
            hid.Value = Convert.ToString(item.DataItem("PAN_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As DataBoundLiteralControl
            ' Six static strings wrap five bound ones, and __DataBind__control50 fills all five.
            ' The last static string opens the cell that holds imgView, and the literal added
            ' after imgView closes it.
            Dim literal As New DataBoundLiteralControl(6, 5)
            literal.TemplateControl = Me
            ' Column widths in the row add up to 98 percent: 2, 7 and 10 from
            ' __BuildControl__control31, 10 for tdAssessment, 10 for the IP status cell, and 10,
            ' 13, 10, 13, 10 and 3 opened here.
            literal.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:10%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:13%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:10%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:13%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:10%;"">" & vbCrLf & "                                        ")
            literal.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""width:3%;"">" & vbCrLf & "                                        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control50
            Return literal
        End Function

        Public Sub __DataBind__control50(sender As Object, e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' ROOMCTYPENAME and ROOMCCATNAME go in their own cells, separate from ROOMTYPENAME and
            ' ROOMCATNAME. The latter two are also posted through HidRoomTypeName and
            ' hidRoomCatName.
            literal.SetDataBoundString(0, Convert.ToString(item.DataItem("ROOMCTYPENAME"), CultureInfo.CurrentCulture))
            ' Bound string 0 fills the 10% cell after the IP status cell, and this one fills the
            ' 13% cell that follows it.
            literal.SetDataBoundString(1, Convert.ToString(item.DataItem("ROOMCCATNAME"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, Convert.ToString(item.DataItem("ROOMTYPENAME"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(3, Convert.ToString(item.DataItem("ROOMCATNAME"), CultureInfo.CurrentCulture))
            ' REQUSER fills the last 10% cell. Static string 5 closes it and opens the 3% cell for
            ' imgView.
            literal.SetDataBoundString(4, Convert.ToString(item.DataItem("REQUSER"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control51() As ImageButton
            Dim img As New ImageButton()
            img.TemplateControl = Me
            img.ApplyStyleSheetSkin(Me)
            ' ImageUrl is relative to the page path, so from ~/NS/ the image resolves to
            ' ~/Img/Edit.png.
            img.ImageUrl = "../Img/Edit.png"
            CType(img, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px")
            ' A click raises the repeater's ItemCommand with CommandName "ViewRow".
            ' CommandArgument carries the ReqNo of the row.
            img.CommandName = "ViewRow"
            img.CssClass = "NewButton"
            ' ChildrenAsTriggers keeps its default of True on UpdatePanel1, so this button inside
            ' the panel posts back asynchronously, and the repeater's ItemCommand runs during that
            ' partial postback.
            img.ID = "imgView"
            img.ToolTip = "View Item"
            AddHandler img.DataBinding, AddressOf __DataBinding__control51
            Return img
        End Function

        Public Sub __DataBinding__control51(sender As Object, e As EventArgs)
            Dim img As ImageButton = CType(sender, ImageButton)
            Dim item As RepeaterItem = CType(img.BindingContainer, RepeaterItem)
            ' ReqNo appears three times in a row: as shown text, in hidreqNo and here. An
            ' ItemCommand handler can read it from the event arguments without FindControl.
            img.CommandArgument = Convert.ToString(item.DataItem("ReqNo"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control30(__ctrl As Control)
            ' The order of children fixes the row's HTML, because the literals carry the <td> open
            ' and close tags. Moving a control here moves it into a different cell.
            Dim rowStart As DataBoundLiteralControl = __BuildControl__control31()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(rowStart)
            Dim assessmentCell As HtmlTableCell = __BuildControl__control32()
            parser.AddParsedSubObject(assessmentCell)
            Dim ipStatusLiteral As DataBoundLiteralControl = __BuildControl__control34()
            parser.AddParsedSubObject(ipStatusLiteral)
            Dim reqNoHidden As HtmlInputHidden = __BuildControl__control35()
            parser.AddParsedSubObject(reqNoHidden)
            ' The whitespace literals between hidden inputs only format the output. Removing them
            ' changes nothing the browser shows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim reqDateHidden As HtmlInputHidden = __BuildControl__control36()
            parser.AddParsedSubObject(reqDateHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim assetStatusHidden As HtmlInputHidden = __BuildControl__control37()
            parser.AddParsedSubObject(assetStatusHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ipStatusHidden As HtmlInputHidden = __BuildControl__control38()
            parser.AddParsedSubObject(ipStatusHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim bedCodeHidden As HtmlInputHidden = __BuildControl__control39()
            parser.AddParsedSubObject(bedCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim rtCodeHidden As HtmlInputHidden = __BuildControl__control40()
            parser.AddParsedSubObject(rtCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim rcCodeHidden As HtmlInputHidden = __BuildControl__control41()
            parser.AddParsedSubObject(rcCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim reqRtCodeHidden As HtmlInputHidden = __BuildControl__control42()
            parser.AddParsedSubObject(reqRtCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim reqRcCodeHidden As HtmlInputHidden = __BuildControl__control43()
            parser.AddParsedSubObject(reqRcCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim occupTypeHidden As HtmlInputHidden = __BuildControl__control44()
            parser.AddParsedSubObject(occupTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim roomCatNameHidden As HtmlInputHidden = __BuildControl__control45()
            parser.AddParsedSubObject(roomCatNameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim roomTypeNameHidden As HtmlInputHidden = __BuildControl__control46()
            parser.AddParsedSubObject(roomTypeNameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim remarksHidden As HtmlInputHidden = __BuildControl__control47()
            parser.AddParsedSubObject(remarksHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim shiftStatusHidden As HtmlInputHidden = __BuildControl__control48()
            parser.AddParsedSubObject(shiftStatusHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim paCodeHidden As HtmlInputHidden = __BuildControl__control49()
            parser.AddParsedSubObject(paCodeHidden)
            ' No literal separates hidPaCode from this one. Its first static string closes the IP
            ' status cell that __BuildControl__control34 opened.
            Dim detailsLiteral As DataBoundLiteralControl = __BuildControl__control50()
            parser.AddParsedSubObject(detailsLiteral)
            Dim viewImage As ImageButton = __BuildControl__control51()
            parser.AddParsedSubObject(viewImage)
            ' Closes the 3% cell that holds imgView and then ends the row.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control52(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The footer closes a tbody and the table, so the header slices from 36216 to 38479
            ' have to open both for the markup to balance.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody>" & vbCrLf & "                                </table>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRptItemDetails() As Repeater
            ' The templates are the history header, the row with its hidden inputs and view image,
            ' and the closing footer.
            Dim rpt As New Repeater()
            RptItemDetails = rpt
            rpt.TemplateControl = Me
            rpt.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control28))
            rpt.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control30))
            rpt.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control52))
            rpt.ID = "RptItemDetails"
            ' With Visible set to False, the repeater renders no markup at all, hidden or
            ' otherwise, until server code makes it visible. Client script cannot reveal it.
            rpt.Visible = False
            Return rpt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnView() As Button
            Dim btn As New Button()
            btnView = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnView"
            btn.Text = "View Previous"
            btn.CssClass = "NewButton"
            ' display:none only hides btnView visually. It is still rendered and can be clicked
            ' from script, unlike btnCancel, which is not rendered at all while Visible is False.
            CType(btn, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px;display:none;")
            ' TabIndex 3 falls between txtremarks (2) and btSave (4), but browsers skip the button
            ' while display:none hides it.
            btn.TabIndex = CShort(3)
            Return btn
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim btn As New Button()
            btSave = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btSave"
            ' The text only labels the shortcut. No AccessKey property is set on the button here.
            btn.Text = "Save[Alt+S]"
            btn.CssClass = "NewButton"
            CType(btn, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px;")
            ' TabIndex 4 is the highest tabindex on a visible field. Save is therefore the last
            ' positive stop before elements with tabindex 0 or none, such as the patient ID box.
            btn.TabIndex = CShort(4)
            ' UseSubmitBehavior False renders type="button" with a __doPostBack onclick. Pressing
            ' Enter in a field does not submit through Save, and client onclick code can run
            ' before the postback.
            btn.UseSubmitBehavior = False
            Return btn
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancel() As Button
            Dim btn As New Button()
            btnCancel = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnCancel"
            btn.Text = "Cancel Request"
            btn.CssClass = "NewButton"
            CType(btn, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px; top: 0px; left: 0px;")
            ' While Visible is False the button is not rendered and cannot raise Click.
            ' Code-behind has to set Visible to True on the request that should show it.
            btn.Visible = False
            Return btn
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLoadButton() As Button
            Dim btn As New Button()
            LoadButton = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "LoadButton"
            btn.Text = "LoadButton"
            btn.CssClass = "NewButton"
            ' LoadButton is hidden with CSS but rendered, so script can click it. Its Click is the
            ' asynchronous trigger of UpdatePanel1 (see __BuildControl__control54), so it
            ' refreshes the panel without a full page load.
            CType(btn, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px; display: none")
            ' TabIndex 8 has no effect while display:none hides the button, because hidden
            ' elements take no focus.
            btn.TabIndex = CShort(8)
            Return btn
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Content of UpdatePanel1. Its static blocks continue the resource chain:
            ' 38479+1061=39540, +265=39805, +304=40109, +756=40865, +360=41225, +524=41749,
            ' +289=42038, +282=42320, +270=42590, +269=42859.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(38479, 1061, True))
            ' The patient ID input and its display div share one cell of the patient details table
            ' that resource block 38479 to 39540 opens.
            Dim patientIdText As HtmlInputText = __BuildControltxtPatientId()
            parser.AddParsedSubObject(patientIdText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim patientIdDiv As HtmlGenericControl = __BuildControlDiv_Patient_ID()
            parser.AddParsedSubObject(patientIdDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Patient Name" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim patientNameDiv As HtmlGenericControl = __BuildControlDiv_Patient_Name()
            parser.AddParsedSubObject(patientNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                                <td>Doctor" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                     "))
            Dim doctorNameDiv As HtmlGenericControl = __BuildControlDiv_Doctor_Name()
            parser.AddParsedSubObject(doctorNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     "))
            ' The doctor code input follows the doctor name div in the same cell. Both are inside
            ' UpdatePanel1 and are refreshed with it.
            Dim doctorCodeHidden As HtmlInputHidden = __BuildControlDiv_Doctor_Code()
            parser.AddParsedSubObject(doctorCodeHidden)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(39540, 265, True))
            Dim ipNumberDiv As HtmlGenericControl = __BuildControlDiv_IP_Number()
            parser.AddParsedSubObject(ipNumberDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Admission Date" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim admissionDateDiv As HtmlGenericControl = __BuildControlDiv_Admission_Date()
            parser.AddParsedSubObject(admissionDateDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                     Shift Request Date" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                          "))
            Dim shiftDateDiv As HtmlGenericControl = __BuildControlDiv_BedShift_Shift_Date()
            parser.AddParsedSubObject(shiftDateDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(39805, 304, True))
            ' The bed list repeater is inside the panel, so rebinding it during a partial
            ' postback, such as one from LoadButton, re-renders the list without a full page load.
            Dim bedListRepeater As Repeater = __BuildControlrptBedList()
            parser.AddParsedSubObject(bedListRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <h2>Room Type</h2>" & vbCrLf & "                        "))
            Dim searchText As HtmlInputText = __BuildControltxtsearch()
            parser.AddParsedSubObject(searchText)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40109, 756, True))
            Dim roomTypeDiv As HtmlGenericControl = __BuildControlDiv_BedShift_Room_Type()
            parser.AddParsedSubObject(roomTypeDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim roomTypeHidden As HtmlInputHidden = __BuildControlHid_Room_Type()
            parser.AddParsedSubObject(roomTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim rtypeHidden As HtmlInputHidden = __BuildControlhidRtype()
            parser.AddParsedSubObject(rtypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim rtypeIcuHidden As HtmlInputHidden = __BuildControlhidRTypeICU()
            parser.AddParsedSubObject(rtypeIcuHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim commonOccupTypeHidden As HtmlInputHidden = __BuildControlhidCommnOccupType()
            parser.AddParsedSubObject(commonOccupTypeHidden)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40865, 360, True))
            Dim roomCategoryDiv As HtmlGenericControl = __BuildControlDiv_BedShift_Room_Category()
            parser.AddParsedSubObject(roomCategoryDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         " & vbCrLf & vbCrLf & "                            "))
            Dim roomCategoryCodeHidden As HtmlInputHidden = __BuildControlHid_Room_CategoryCode()
            parser.AddParsedSubObject(roomCategoryCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim rcategoryHidden As HtmlInputHidden = __BuildControlHidRcategory()
            parser.AddParsedSubObject(rcategoryHidden)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41225, 524, True))
            Dim remarksArea As HtmlTextArea = __BuildControltxtremarks()
            parser.AddParsedSubObject(remarksArea)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41749, 289, True))
            Dim requestNoHidden As HtmlInputHidden = __BuildControlhidRequestNo()
            parser.AddParsedSubObject(requestNoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim paCodeHidden As HtmlInputHidden = __BuildControlhidPaCode()
            parser.AddParsedSubObject(paCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim modeHidden As HtmlInputHidden = __BuildControlhidMode()
            parser.AddParsedSubObject(modeHidden)
            ' The history repeater sits inside the update panel, so showing it after a partial
            ' postback refreshes only this panel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <!-- View Previous-->" & vbCrLf & "                        "))
            Dim itemDetailsRepeater As Repeater = __BuildControlRptItemDetails()
            parser.AddParsedSubObject(itemDetailsRepeater)
            ' Block 42038 to 42320 lies between the history repeater and the row of buttons.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42038, 282, True))
            Dim viewBtn As Button = __BuildControlbtnView()
            parser.AddParsedSubObject(viewBtn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim saveBtn As Button = __BuildControlbtSave()
            parser.AddParsedSubObject(saveBtn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim cancelBtn As Button = __BuildControlbtnCancel()
            parser.AddParsedSubObject(cancelBtn)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42320, 270, True))
            Dim loadBtn As Button = __BuildControlLoadButton()
            parser.AddParsedSubObject(loadBtn)
            ' The last body slice, 42590 to 42859, follows LoadButton and ends the panel content.
            ' 42859 is the highest offset read from the resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42590, 269, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' ControlID is resolved by ID from the panel, so the button's ID must remain
            ' "LoadButton" for the trigger to find it.
            trigger.ControlID = "LoadButton"
            ' EventName has to name an event of the target control. AsyncPostBackTrigger raises
            ' InvalidOperationException when it cannot find one.
            trigger.EventName = "Click"
            Return trigger
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control53(__ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControl__control54()
            ' The trigger is added to panel.Triggers while the panel is being built, before the
            ' form places the panel in the tree.
            __ctrl.Add(trigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            ' UpdateMode keeps its default, Always, so this panel is re-rendered on every
            ' asynchronous postback from the page, not only on those from its own trigger.
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            ' Everything built by __BuildControl__control10 is inside UpdatePanel1. On an
            ' asynchronous postback only this region is re-rendered, while divMessage and the
            ' progress template outside it keep their client state.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            panel.ID = "UpdatePanel1"
            __BuildControl__control53(panel.Triggers)
            Return panel
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBedShiftrequest() As HtmlForm
            ' The page's single server form. ScriptManager, UpdateProgress and UpdatePanel all
            ' live inside it, as ASP.NET AJAX requires.
            Dim form As New HtmlForm()
            BedShiftrequest = form
            form.ID = "BedShiftrequest"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim manager As ScriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            ' SummaryDiv is plain markup that wraps the progress display, divMessage and the
            ' update panel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""SummaryDiv"" style=""box-sizing: border-box; width: 99.9%; padding: 3px;"">" & vbCrLf & "            "))
            Dim progress As UpdateProgress = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(progress)
            ' divMessage is plain HTML without runat, so there is no server field for it and only
            ' client script can fill or show it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "            </div>" & vbCrLf & "            "))
            Dim panel As UpdatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <!--SummaryDiv""-->" & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As ns_bedshiftingrequest_aspx)
            ' __ctrl is this same page instance. With event validation off, postbacks and posted
            ' values are not checked against those registered when the page was rendered, so
            ' values changed by script do not raise ArgumentException.
            __ctrl.EnableEventValidation = False
            ' InitializeCulture runs before any child control exists. A culture set there is in
            ' force for the Convert.ToString and CDate calls made later during data binding.
            InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' The DOCTYPE selects XHTML 1.0 Transitional, which sets the browser's rendering mode
            ' for the whole page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControl__control2()
            ' The head is added before the body, so its render delegate writes the links and the
            ' head script blocks ahead of the form.
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As HtmlForm = __BuildControlBedShiftrequest()
            ' The form is the only server control in the body. The literals around it supply the
            ' body and html tags.
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base call runs before the control tree is built.
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before __BuildControlTree, because
            ' CreateResourceBasedLiteralControl reads from it while the tree is built.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds the whole control tree for this request. Every inherited control field is
            ' assigned during this call.
            __BuildControlTree(Me)
            ' Registers on each request the dependencies that the constructor computed once.
            AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput only arms validation. The check runs when Form, QueryString or Cookies
            ' values are read, for example Request("From") during rendering.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A constant value that ASP.NET uses with view state for this page type. It is
            ' returned as written, not computed.
            Return -1801066697
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            ' Passes the request to the base Page, which runs the life cycle, including
            ' FrameworkInitialize above and the render methods in this class.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
