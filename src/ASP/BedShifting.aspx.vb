Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class for the bed-shifting screen. It builds its whole control tree in code, assigns
    ''' each named control to an inherited field of the same name, and writes most of its markup and
    ''' script from a shared string resource read by offset and length. FrameworkInitialize ties
    ''' these together: it points the page at the resource, builds the tree, registers file
    ''' dependencies and turns on request validation. Implementing IRequiresSessionState gives each
    ''' request read-write session access, which the render method needs for OutletCode and HoCode.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ns_bedshifting_aspx
        Inherits Global.NS_BedShifting
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' This is a type-level flag, so once one instance's constructor sets it, every later
        ''' request sees it. Resetting it would make the next constructor reread both shared values
        ''' and replace them for all instances.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the opaque handle returned by ReadStringResource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer with offset 0. Every CreateResourceBasedLiteralControl and
        ''' WriteUTF8ResourceString call then reads its slice through it, so the resource content
        ''' and every offset in this class must agree.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Holds the dependency list in the wrapped form that GetWrappedFileDependencies produces.
        ''' It is built once and passed unchanged to AddWrappedFileDependencies for each page
        ''' instance.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' The constructor does one-time shared setup, guarded by __initialized, and then the
        ''' per-instance settings that every request needs.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The constructors of NS_BedShifting and its bases run before any setup in this
            ' constructor.
            MyBase.New()
            ' The app-relative path is an instance property, so it is set on every instance and
            ' not only the first. Template-relative URL resolution for this page is based on it.
            Me.AppRelativeVirtualPath = "~/NS/BedShifting.aspx"
            ' The resource and dependency list are read once per application domain and kept in
            ' shared fields. __initialized is set only after both are stored.
            If Not __initialized Then
                ' The resource is read before the dependency list is built. Both must be stored
                ' before __initialized becomes True, because a later instance that sees True uses
                ' the shared fields without checking them.
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) gives indexes 0 and 1, so two entries. Both files are listed
                ' so that a change to either one invalidates the built page.
                Dim dependencies(1) As String
                dependencies(0) = "~/NS/BedShifting.aspx"
                dependencies(1) = "~/NS/BedShifting.aspx.vb"
                ' Converts the two virtual paths into the form that AddWrappedFileDependencies
                ' expects and keeps the result for reuse.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds and applies to the current request.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' The value is a constant, so every request of this page runs with automatic handler
        ''' wiring turned off.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Returning False turns off automatic wiring of handlers by name, such as
                ' Page_Load. Page event handlers must be attached with Handles or AddHandler.
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the share-rent radio and stores it in radsharerent. __BuildControlTree calls this
        ''' first, so the radio becomes the page's child at index 0, which is the index the render
        ''' method uses for it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlradsharerent() As HtmlInputRadioButton
            Dim __ctrl As HtmlInputRadioButton = New HtmlInputRadioButton()
            Me.radsharerent = __ctrl
            ' The type attribute is written through IAttributeAccessor, the same route that markup
            ' attributes take. It is kept in Attributes and rendered as written.
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            __ctrl.ID = "radsharerent"
            ' "S" and "Z" are the values reported for whichever radio is selected.
            __ctrl.Value = "S"
            ' Only this radio starts checked, so a fresh page shows Share Rent selected and Z is
            ' never the initial choice.
            __ctrl.Checked = True
            ' Both radios share the Name "chkSR", so the browser treats them as one group and
            ' allows only one to be checked. Share rent starts checked.
            __ctrl.Name = "chkSR"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the zero-rent radio, which becomes the page's child at index 1. Checked is not
        ''' set, so it starts unchecked.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlradzerorent() As HtmlInputRadioButton
            Dim __ctrl As HtmlInputRadioButton = New HtmlInputRadioButton()
            Me.radzerorent = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            __ctrl.ID = "radzerorent"
            __ctrl.Value = "Z"
            ' HtmlInputRadioButton stores Name as the name attribute, so this literal group name
            ' is rendered exactly as written. Both radios must carry the identical string for the
            ' browser to keep them mutually exclusive.
            __ctrl.Name = "chkSR"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the single ScriptManager that the UpdatePanel and UpdateProgress on this page
        ''' depend on. A page may hold only one.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim __ctrl As ScriptManager = New ScriptManager()
            Me.ScriptManager1 = __ctrl
            __ctrl.ID = "ScriptManager1"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Fills the UpdateProgress template with one static message block. The template is
        ''' instantiated inside the progress control, so the text appears wherever divLoadMessage
        ''' sits in the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divNormalMessage"">" & vbCrLf & "                    Processing.. Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim __ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = __ctrl
            ' No AssociatedUpdatePanelID is set, so this template appears during any asynchronous
            ' postback on the page.
            __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            __ctrl.ID = "divLoadMessage"
            Return __ctrl
        End Function

        ''' <summary>
        ''' The hidden-field builders from here on carry values between client script and server.
        ''' Each renders an input of type hidden whose Value is posted with the form and restored on
        ''' postback. Neither the form nor the UpdatePanel is a naming container, so the rendered id
        ''' stays hidPatientIP.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidPatientIP() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidPatientIP = __ctrl
            ' TemplateControl is assigned directly, so the control does not have to find the page
            ' by walking up its parent chain.
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidPatientIP"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidSR() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidSR = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidSR"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidCurBed() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidCurBed = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidCurBed"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidCurRmType() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidCurRmType = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidCurRmType"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidsharetobedstatus() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidsharetobedstatus = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidsharetobedstatus"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidShareZero() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidShareZero = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidShareZero"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidsharefrombedstatus() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidsharefrombedstatus = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidsharefrombedstatus"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidIPCFULLRENTFIRSTOCCUPPT() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidIPCFULLRENTFIRSTOCCUPPT = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidIPCFULLRENTFIRSTOCCUPPT"
            Return __ctrl
        End Function

        ''' <summary>
        ''' This has the same shape as the other hidden fields. ID is set before type here, and the
        ''' order of these two assignments does not change the output.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Room_Category() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.Hid_Room_Category = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Hid_Room_Category"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhfPatientID() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hfPatientID = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hfPatientID"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidICUBed() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidICUBed = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidICUBed"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidSharedRoomType() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidSharedRoomType = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidSharedRoomType"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSelectedType() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnSelectedType = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnSelectedType"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidHeight() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidHeight = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidHeight"
            Return __ctrl
        End Function

        ''' <summary>
        ''' The div starts with only a whitespace literal. Any patient detail it shows must be
        ''' written into it later, either by server code through the Div_Patient_ID field or by
        ''' client script through its id.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_ID() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_Patient_ID = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_Patient_ID"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' This uses the same pattern as Div_Patient_ID. Each of the five header divs has its own
        ''' field, so each value can be set independently.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_Name() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_Patient_Name = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_Patient_Name"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Doctor_Name() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_Doctor_Name = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_Doctor_Name"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_IP_Number() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_IP_Number = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_IP_Number"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Admission_Date() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_Admission_Date = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_Admission_Date"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Unlike the header divs, this div gets no TemplateControl assignment.
        ''' Control.TemplateControl then falls back to the parent's value once the div sits inside
        ''' PackMsgDiv, which does have it set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Package() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_Package = __ctrl
            __ctrl.ID = "Div_Package"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt5")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: auto;")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnPkCode() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnPkCode = __ctrl
            __ctrl.ID = "hdnPkCode"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnBedPkCode() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnBedPkCode = __ctrl
            __ctrl.ID = "hdnBedPkCode"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the bordered package box. Each child is created by its own builder in display
        ''' order, and each builder also stores its control in the matching field, so building this
        ''' div sets those fields as a side effect.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPackMsgDiv() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.PackMsgDiv = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "PackMsgDiv"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: right; text-align: right; border: 1px solid black;" & vbCrLf & "                    padding-right: 3px; padding-left: 3px;")
            Dim packageDiv As HtmlGenericControl
            Dim pkCodeHidden As HtmlInputHidden
            Dim bedPkCodeHidden As HtmlInputHidden
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The package caption, the package text and both package-code hidden fields stay
            ' together in this bordered box, so they are shown and re-rendered as one unit.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""bedshift_popup_txt6"" style=""width: auto;"">" & vbCrLf & "                        Package:" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            ' Div_Package is added between the caption literal and the hidden fields. Moving this
            ' call moves the package text within the box.
            packageDiv = Me.__BuildControlDiv_Package()
            __parser.AddParsedSubObject(packageDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            pkCodeHidden = Me.__BuildControlhdnPkCode()
            __parser.AddParsedSubObject(pkCodeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            bedPkCodeHidden = Me.__BuildControlhdnBedPkCode()
            __parser.AddParsedSubObject(bedPkCodeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' The bed-list header comes wholly from resource slice 0..1605, and the last argument
        ''' marks that slice as ASCII-only. The column headings in that slice must stay in step with
        ''' the cells that __BuildControl__control5 adds for each row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1605, True))
        End Sub

        ''' <summary>
        ''' Each per-row builder creates a fresh control for every RepeaterItem and never stores it
        ''' in a page field. Server code can reach a row's control only through FindControl on that
        ''' item, using the ID set here.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            ' Each RepeaterItem is its own naming container. Every row can therefore reuse the ID
            ' lblSlNo and still render a distinct client id.
            __ctrl.ID = "lblSlNo"
            ' The handler is attached to this control instance, so it fills the label only when
            ' DataBind reaches this row.
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control6
            Return __ctrl
        End Function

        Public Sub __DataBinding__control6(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            ' BindingContainer is the RepeaterItem for the current row. DataItem is set only while
            ' the repeater binds, so these handlers run only during DataBind. Items rebuilt from
            ' view state on postback do not raise DataBinding.
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' DataItem is typed Object, so the column lookup is late-bound. The row type needs a
            ' default indexer that takes a column name, as DataRowView has, and a wrong name fails
            ' only at bind time. Convert.ToString turns DBNull into an empty string, so a null
            ' serial number shows as a blank cell.
            target.Text = System.Convert.ToString(Container.DataItem("SL_N0"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblRoom"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control7
            Return __ctrl
        End Function

        ''' <summary>
        ''' The room description goes both into the visible text and into data-currbed. Client
        ''' script can then read the room from the attribute without parsing the cell.
        ''' </summary>
        Public Sub __DataBinding__control7(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' IIf evaluates both branches, so ToString() runs even when RMC_DESC is DBNull.
            ' DBNull.ToString() returns an empty string, so the result is the same either way.
            target.Text = System.Convert.ToString(IIf(IsDBNull(Container.DataItem("RMC_DESC")), "", Container.DataItem("RMC_DESC").ToString()), CultureInfo.CurrentCulture)
            ' This reads RMC_DESC again with the same expression, so the attribute value equals
            ' the label text above for every row.
            CType(target, IAttributeAccessor).SetAttribute("data-currbed", System.Convert.ToString(IIf(IsDBNull(Container.DataItem("RMC_DESC")), "", Container.DataItem("RMC_DESC").ToString()), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblBedNo"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control8
            Return __ctrl
        End Function

        Public Sub __DataBinding__control8(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Text = System.Convert.ToString(Container.DataItem("BED_NO"), CultureInfo.CurrentCulture)
            ' The visible text is the bed number, but data-currbed carries BD_CODE. lblRoom uses
            ' the same attribute name for the room description.
            CType(target, IAttributeAccessor).SetAttribute("data-currbed", System.Convert.ToString(Container.DataItem("BD_CODE"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblAllocatedFor"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control9
            Return __ctrl
        End Function

        Public Sub __DataBinding__control9(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Only the code "B" shows as By Stander; every other value shows Patient. The raw code
            ' goes into data-occupby so client script sees the code and not the label.
            target.Text = System.Convert.ToString(IIf(Container.DataItem("RMC_OCCUPBY") = "B", "By Stander", "Patient"), CultureInfo.CurrentCulture)
            ' The attribute takes the raw RMC_OCCUPBY value rather than the label word. A DBNull
            ' there renders as an empty data-occupby.
            CType(target, IAttributeAccessor).SetAttribute("data-occupby", System.Convert.ToString(Container.DataItem("RMC_OCCUPBY"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblAllocatedDate"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control10
            Return __ctrl
        End Function

        ''' <summary>
        ''' The bed list formats the occupancy date with a fixed day-first pattern. Format already
        ''' returns a String, so the outer Convert.ToString passes it through unchanged.
        ''' </summary>
        Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The custom pattern uses hh for the 12-hour clock and tt for AM/PM. Separators and
            ' the designator come from the current culture.
            target.Text = System.Convert.ToString(Format(Container.DataItem("RMD_OCCUPDATE"), "dd/MM/yyyy hh:mm:ss tt"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblRoomType"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control11
            Return __ctrl
        End Function

        Public Sub __DataBinding__control11(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Text = System.Convert.ToString(Container.DataItem("Room_Type"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblNurStation"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control12
            Return __ctrl
        End Function

        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Text = System.Convert.ToString(Container.DataItem("Nur_Station"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' The shared-bed flag lives in a hidden input that has no page field. On postback, each
        ''' row's value can be read through FindControl("hidrptsharedbedstatus") on its
        ''' RepeaterItem, provided the items are recreated for that request.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidrptsharedbedstatus"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control13
            Return __ctrl
        End Function

        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Each row keeps its shared-bed flag in a hidden input next to the nursing station, so
            ' script can read it per row.
            target.Value = System.Convert.ToString(Container.DataItem("BDC_SHAREDBED"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' This is the row selection checkbox. The WebControl CheckBox writes its Attributes,
        ''' including the data- values set during binding, on a span that wraps the input, and
        ''' CssClass goes on that span too. Client code that reads data-slno or the mutcheckbox
        ''' class must look at the wrapper, not the input.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As CheckBox
            Dim __ctrl As CheckBox = New CheckBox()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ChkSel"
            __ctrl.CssClass = "mutcheckbox"
            ' mutex is a client function that the page script must define. This string is only
            ' written out as the click handler, and nothing on the server checks that the function
            ' exists.
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "mutex(this);")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return __ctrl
        End Function

        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As CheckBox = CType(sender, CheckBox)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The slot, bed and room-type codes travel on the checkbox itself, so a client-side
            ' click handler can read the selected row without a postback.
            CType(target, IAttributeAccessor).SetAttribute("data-slno", System.Convert.ToString(Container.DataItem("RM_SLNO"), CultureInfo.CurrentCulture))
            ' The attribute here is spelled data-curbed, while the labels use data-currbed. Each
            ' is a separate name, and client selectors must use the exact spelling.
            CType(target, IAttributeAccessor).SetAttribute("data-curbed", System.Convert.ToString(Container.DataItem("BD_CODE"), CultureInfo.CurrentCulture))
            ' RT_CODE travels as data-currmtype alongside the slot and bed codes, so one checkbox
            ' carries all three keys for its row.
            CType(target, IAttributeAccessor).SetAttribute("data-currmtype", System.Convert.ToString(Container.DataItem("RT_CODE"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Item template: one table row per bed, holding serial number, room, bed, occupant,
        ''' occupancy date, room type, nursing station with the hidden shared-bed flag, and a
        ''' selection checkbox. Cell order must match the header cells in the header slice.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            Dim slNoLabel, roomLabel, bedNoLabel, allocatedForLabel, allocatedDateLabel, roomTypeLabel, nurStationLabel As Label
            Dim sharedBedHidden As HtmlInputHidden
            Dim selectCheckBox As CheckBox
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The row opens with <tr> and its first cell. Each literal after a control closes the
            ' current cell and opens the next, so eight cells follow, in the order the controls
            ' are added below.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <tr>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            slNoLabel = Me.__BuildControl__control6()
            __parser.AddParsedSubObject(slNoLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            roomLabel = Me.__BuildControl__control7()
            __parser.AddParsedSubObject(roomLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            bedNoLabel = Me.__BuildControl__control8()
            __parser.AddParsedSubObject(bedNoLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            allocatedForLabel = Me.__BuildControl__control9()
            __parser.AddParsedSubObject(allocatedForLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            allocatedDateLabel = Me.__BuildControl__control10()
            __parser.AddParsedSubObject(allocatedDateLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            roomTypeLabel = Me.__BuildControl__control11()
            __parser.AddParsedSubObject(roomTypeLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            nurStationLabel = Me.__BuildControl__control12()
            __parser.AddParsedSubObject(nurStationLabel)
            ' Only whitespace separates the nursing-station label from the hidden field, so both
            ' share the seventh cell and the checkbox lands in the eighth.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            sharedBedHidden = Me.__BuildControl__control13()
            __parser.AddParsedSubObject(sharedBedHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            selectCheckBox = Me.__BuildControl__control14()
            __parser.AddParsedSubObject(selectCheckBox)
            ' This literal closes the last cell and the row, so each RepeaterItem renders as one
            ' complete <tr>.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' The bed-list footer holds only the closing &lt;/table&gt; and whitespace.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' Builds the bed-list repeater and stores it in rptBedList. No data source is set here.
        ''' Until code assigns DataSource and calls DataBind, or the items are rebuilt from view
        ''' state, the repeater renders nothing, not even its header. Once bound, each data row
        ''' passes through the item template and its binding handlers.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptBedList() As Repeater
            Dim __ctrl As Repeater = New Repeater()
            Me.rptBedList = __ctrl
            __ctrl.TemplateControl = Me
            ' The header slice opens the table that the footer template closes with </table>.
            ' Changing one without the other leaves the table unbalanced.
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
            __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control5))
            __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control15))
            __ctrl.ID = "rptBedList"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnNscodelist() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnNscodelist = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnNscodelist"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Name is assigned, but HtmlInputText inherits a Name whose setter does nothing and whose
        ''' getter returns UniqueID. The rendered name is therefore TxtNsSerch, and the "txtsearch"
        ''' assigned here does not clash with the txtsearch control below.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTxtNsSerch() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.TxtNsSerch = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Name = "txtsearch"
            __ctrl.ID = "TxtNsSerch"
            ' placeholder and tabindex are plain attributes. tabindex 0 keeps the box in the
            ' normal tab order.
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Search Nursing Station")
            CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "0")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%; margin-top: -5px")
            Return __ctrl
        End Function

        ''' <summary>
        ''' The same Name rule as TxtNsSerch applies. The "search" assigned here is dropped, and the
        ''' input posts under its UniqueID, txtsearch.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtsearch() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtsearch = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.Name = "search"
            __ctrl.ID = "txtsearch"
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Search Bed / Room Type / Nursing Station")
            CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "0")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%; margin-top: -5px")
            Return __ctrl
        End Function

        ''' <summary>
        ''' This span holds the static caption All next to ChkAll. It is a server control with a
        ''' field, so its caption or style can be changed from code.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlAllSpan() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            Me.AllSpan = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 12px; font-weight: bold;")
            __ctrl.ID = "AllSpan"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("All"))
            Return __ctrl
        End Function

        ''' <summary>
        ''' An HtmlInputCheckBox posts only when it is checked. On any postback where the box was
        ''' clear, Checked comes back False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlChkAll() As HtmlInputCheckBox
            Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.ChkAll = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "ChkAll"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "All")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 12px;" & vbCrLf & "                                        font-weight: bold;")
            Return __ctrl
        End Function

        ''' <summary>
        ''' This red, right-floated message div starts with only whitespace. Whatever it shows must
        ''' be written into it later.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPackBedMsg() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.PackBedMsg = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "PackBedMsg"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt5")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: auto;" & vbCrLf & "                            float: right; color: red")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' This is a text input, not a div. Its Value holds what it shows and is posted back with
        ''' the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_BedShift_Room_Type() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.Div_BedShift_Room_Type = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "Div_BedShift_Room_Type"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Room_Type() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.Hid_Room_Type = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Hid_Room_Type"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Room_TypeDesc() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.Hid_Room_TypeDesc = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Hid_Room_TypeDesc"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnChangableRoomCat() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnChangableRoomCat = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hdnChangableRoomCat"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' The nursing station is shown as div text and paired with Hid_Nursing_Station. A div is
        ''' never posted, so any value the server must read back on postback has to be in the hidden
        ''' field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_BedShift_Nursing_Station() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_BedShift_Nursing_Station = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_BedShift_Nursing_Station"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Nursing_Station() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.Hid_Nursing_Station = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Hid_Nursing_Station"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' As with the nursing station, the bed number shown in this div never posts back.
        ''' Hid_Bed_Number and Hid_Bed_Code carry the values the server can read.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDiv_BedShift_Bed_Number() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.Div_BedShift_Bed_Number = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Div_BedShift_Bed_Number"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Bed_Number() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.Hid_Bed_Number = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Hid_Bed_Number"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHid_Bed_Code() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.Hid_Bed_Code = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "Hid_Bed_Code"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return __ctrl
        End Function

        ''' <summary>
        ''' This is the occupied-date entry. As a text input it posts its Value with the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtOccuppiedDate() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtOccuppiedDate = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtOccuppiedDate"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            ' 22 is exactly the length of "dd/MM/yyyy hh:mm:ss tt" with a two-character
            ' designator: 10 + 1 + 8 + 1 + 2. A longer separator or designator makes the input cut
            ' the text short.
            __ctrl.MaxLength = 22
            Return __ctrl
        End Function

        ''' <summary>
        ''' The room-history header comes from slice 1605..3058 and is marked ASCII-only, like the
        ''' bed-list header.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1605, 1453, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As DataBoundLiteralControl
            ' Four static strings interleave with three bound strings in this order: static 0,
            ' bound 0, static 1, bound 1, static 2, bound 2, static 3. SetDataBoundString indexes
            ' must stay below 3.
            Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(4, 3)
            __ctrl.TemplateControl = Me
            ' Static 0 opens the row and its first cell. Bound 0, the one-based row number, is
            ' written into that cell.
            __ctrl.SetStaticString(0, vbCrLf & "                            <body>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style=""padding-left: 5px"">" & vbCrLf & "                                        ")
            __ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            __ctrl.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            __ctrl.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control18
            Return __ctrl
        End Function

        ''' <summary>
        ''' All three bound strings are set in this one handler, because the literal raises
        ''' DataBinding once per row.
        ''' </summary>
        Public Sub __DataBind__control18(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first history row shows 1.
            target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("BDC_NO"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, System.Convert.ToString(Container.DataItem("rtc_desc"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblOccup"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control19
            Return __ctrl
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Unlike the bed list, this column uses the value's default conversion under the
            ' current culture. The two grids can therefore show the same occupancy date in
            ' different layouts.
            target.Text = System.Convert.ToString(Container.DataItem("RMD_OCCUPDATE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Label
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblRelease"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control20
            Return __ctrl
        End Function

        ''' <summary>
        ''' The release date uses the same default conversion as the occupancy column. A DBNull
        ''' release date therefore shows as an empty cell.
        ''' </summary>
        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Text = System.Convert.ToString(Container.DataItem("RMD_RELESEDATE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As DataBoundLiteralControl
            ' Two static strings wrap one bound string. The closing static string ends the row
            ' that the control18 literal began.
            Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        ")
            __ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            </body>" & vbCrLf & "                        ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control21
            Return __ctrl
        End Function

        ''' <summary>
        ''' PATIENTTYPE fills the single bound slot, which sits between the cell opened by static 0
        ''' and the row-closing text in static 1.
        ''' </summary>
        Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("PATIENTTYPE"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' One room-history row: the opening literal, the occupancy and release labels, then the
        ''' closing literal. They must be added in this order for the cells to line up.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As Control)
            ' The opening literal is created before the parser is fetched. It is still the first
            ' thing added, and only the order of the adds decides output order.
            Dim rowStartLiteral As DataBoundLiteralControl = Me.__BuildControl__control18()
            Dim occupLabel, releaseLabel As Label
            Dim rowEndLiteral As DataBoundLiteralControl
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(rowStartLiteral)
            occupLabel = Me.__BuildControl__control19()
            __parser.AddParsedSubObject(occupLabel)
            ' This plain literal between the two labels closes the occupancy cell and opens the
            ' release cell.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: left;"">" & vbCrLf & "                                        "))
            releaseLabel = Me.__BuildControl__control20()
            __parser.AddParsedSubObject(releaseLabel)
            rowEndLiteral = Me.__BuildControl__control21()
            __parser.AddParsedSubObject(rowEndLiteral)
        End Sub

        ''' <summary>
        ''' The room-history footer closes the table that its header opened.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' Builds the room-history repeater. Like the bed list, it gets no DataSource here. It also
        ''' has no TemplateControl assignment, so that lookup goes through its parent div.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptPtRoomSearch() As Repeater
            Dim __ctrl As Repeater = New Repeater()
            Me.rptPtRoomSearch = __ctrl
            ' The header comes from slice 1605..3058 and is paired with the footer that closes the
            ' table, as in the bed list.
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16))
            __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control17))
            __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control22))
            __ctrl.ID = "rptPtRoomSearch"
            ' With Visible set to False the repeater writes no HTML at all. The div's display:none
            ' only hides content on the client. Server code must set Visible to True and bind
            ' before any history rows exist in the output.
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivPatientRoomRent() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divPatientRoomRent = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "divPatientRoomRent"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 6px; display: none")
            Dim roomSearchRepeater As Repeater
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            roomSearchRepeater = Me.__BuildControlrptPtRoomSearch()
            __parser.AddParsedSubObject(roomSearchRepeater)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' The style attribute is stored under the key Style. HTML attribute names are
        ''' case-insensitive, so the browser applies it as style.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlViewButton() As Button
            Dim __ctrl As Button = New Button()
            Me.ViewButton = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ViewButton"
            __ctrl.CssClass = "NewButton"
            __ctrl.Text = "View Previous"
            CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px;")
            ' This renders an input of type button that posts back through script, so pressing
            ' Enter in a text box does not fire it. Because it sits inside the UpdatePanel, a
            ' click causes a partial postback.
            __ctrl.UseSubmitBehavior = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' The Save button is built like ViewButton. A click runs a script postback inside the
        ''' UpdatePanel, which sends a partial postback with btSave's UniqueID as the event target.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim __ctrl As Button = New Button()
            Me.btSave = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btSave"
            __ctrl.Text = "Save[Alt+S]"
            __ctrl.CssClass = "NewButton"
            CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 5px;" & vbCrLf & "                            height: 30px; width: 100px;")
            __ctrl.UseSubmitBehavior = False
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the UpdatePanel content fresh on each request. Controls are added strictly in
        ''' output order: resource slices supply the static layout, and each builder call drops a
        ''' named control into its slot and assigns its page field. Moving a builder call moves that
        ''' control on the page. Moving a slice without its neighbours breaks the markup around it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim patientIPHidden, patientIDHidden, icuBedHidden, sharedRoomTypeHidden, selectedTypeHidden, heightHidden As HtmlInputHidden
            Dim patientIDDiv, patientNameDiv, doctorNameDiv, ipNumberDiv, admissionDateDiv As HtmlGenericControl
            Dim srHidden As HtmlInputHidden
            Dim packMsg As HtmlGenericControl
            Dim bedListRepeater As Repeater
            Dim nsCodeListHidden As HtmlInputHidden
            Dim nsSearchText, searchText As HtmlInputText
            Dim allSpanControl As HtmlGenericControl
            Dim allCheckBox As HtmlInputCheckBox
            Dim packBedMessage As HtmlGenericControl
            Dim roomTypeText As HtmlInputText
            Dim roomTypeHidden, curBedHidden, roomTypeDescHidden, changableRoomCatHidden As HtmlInputHidden
            Dim nursingStationDiv As HtmlGenericControl
            Dim nursingStationHidden As HtmlInputHidden
            Dim bedNumberDiv As HtmlGenericControl
            Dim bedNumberHidden, bedCodeHidden As HtmlInputHidden
            Dim occupiedDateText As HtmlInputText
            Dim roomRentDiv As HtmlGenericControl
            Dim viewPreviousButton As Button
            Dim curRmTypeHidden As HtmlInputHidden
            Dim saveButton As Button
            Dim shareToBedStatusHidden, shareZeroHidden, shareFromBedStatusHidden, fullRentHidden, roomCategoryHidden As HtmlInputHidden
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Resource slices are contiguous and read in order: each offset equals the previous
            ' offset plus its length, for example 0+1605=1605, 1605+1453=3058 and 3058+420=3478.
            ' If one length changes and the later offsets are not shifted, every later slice
            ' starts in the middle of other markup.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3058, 420, True))
            ' Fourteen hidden fields, from hidPatientIP to hidHeight, are added back to back with
            ' only whitespace between them, ahead of the header table slice.
            patientIPHidden = Me.__BuildControlhidPatientIP()
            __parser.AddParsedSubObject(patientIPHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            srHidden = Me.__BuildControlhidSR()
            __parser.AddParsedSubObject(srHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            curBedHidden = Me.__BuildControlhidCurBed()
            __parser.AddParsedSubObject(curBedHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            curRmTypeHidden = Me.__BuildControlhidCurRmType()
            __parser.AddParsedSubObject(curRmTypeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            shareToBedStatusHidden = Me.__BuildControlhidsharetobedstatus()
            __parser.AddParsedSubObject(shareToBedStatusHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            shareZeroHidden = Me.__BuildControlhidShareZero()
            __parser.AddParsedSubObject(shareZeroHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            shareFromBedStatusHidden = Me.__BuildControlhidsharefrombedstatus()
            __parser.AddParsedSubObject(shareFromBedStatusHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            fullRentHidden = Me.__BuildControlhidIPCFULLRENTFIRSTOCCUPPT()
            __parser.AddParsedSubObject(fullRentHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            roomCategoryHidden = Me.__BuildControlHid_Room_Category()
            __parser.AddParsedSubObject(roomCategoryHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            patientIDHidden = Me.__BuildControlhfPatientID()
            __parser.AddParsedSubObject(patientIDHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            icuBedHidden = Me.__BuildControlhidICUBed()
            __parser.AddParsedSubObject(icuBedHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            sharedRoomTypeHidden = Me.__BuildControlhidSharedRoomType()
            __parser.AddParsedSubObject(sharedRoomTypeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            selectedTypeHidden = Me.__BuildControlhdnSelectedType()
            __parser.AddParsedSubObject(selectedTypeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            heightHidden = Me.__BuildControlhidHeight()
            __parser.AddParsedSubObject(heightHidden)
            ' Slice 3478..4168 opens the patient header table. The five bold divs fill its cells
            ' in this order: ID, name, doctor, IP number, admission date.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3478, 690, True))
            patientIDDiv = Me.__BuildControlDiv_Patient_ID()
            __parser.AddParsedSubObject(patientIDDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                Patient Name" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            patientNameDiv = Me.__BuildControlDiv_Patient_Name()
            __parser.AddParsedSubObject(patientNameDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                Doctor" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            doctorNameDiv = Me.__BuildControlDiv_Doctor_Name()
            __parser.AddParsedSubObject(doctorNameDiv)
            ' Slice 4168..4439 sits between the doctor div and the IP-number div and carries the
            ' cell boundaries between them.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4168, 271, True))
            ipNumberDiv = Me.__BuildControlDiv_IP_Number()
            __parser.AddParsedSubObject(ipNumberDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                Admission Date" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            admissionDateDiv = Me.__BuildControlDiv_Admission_Date()
            __parser.AddParsedSubObject(admissionDateDiv)
            ' Closes the header table and its wrapping div before the package box is added.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & "                " & vbCrLf & "                "))
            packMsg = Me.__BuildControlPackMsgDiv()
            __parser.AddParsedSubObject(packMsg)
            ' The bed list repeater sits directly in DivHid. The search boxes and the All checkbox
            ' follow it in the same container.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                <div id=""DivHid"" style=""margin-top: 6px; width: 100%; box-sizing: border-box"">" & vbCrLf & "                    "))
            bedListRepeater = Me.__BuildControlrptBedList()
            __parser.AddParsedSubObject(bedListRepeater)
            ' Slice 4439..5045 follows the bed list and leads into the search row. The hidden code
            ' list, the two search boxes and the All checkbox then fill the cells of that row.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4439, 606, True))
            nsCodeListHidden = Me.__BuildControlhdnNscodelist()
            __parser.AddParsedSubObject(nsCodeListHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            nsSearchText = Me.__BuildControlTxtNsSerch()
            __parser.AddParsedSubObject(nsSearchText)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            searchText = Me.__BuildControltxtsearch()
            __parser.AddParsedSubObject(searchText)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%"">" & vbCrLf & "                                    "))
            allSpanControl = Me.__BuildControlAllSpan()
            __parser.AddParsedSubObject(allSpanControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            allCheckBox = Me.__BuildControlChkAll()
            __parser.AddParsedSubObject(allCheckBox)
            ' Closes the search row and its table. PackBedMsg follows directly after.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                        "))
            packBedMessage = Me.__BuildControlPackBedMsg()
            __parser.AddParsedSubObject(packBedMessage)
            ' Slice 5045..5915 comes before the room-type text input and its three hidden
            ' companions.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5045, 870, True))
            roomTypeText = Me.__BuildControlDiv_BedShift_Room_Type()
            __parser.AddParsedSubObject(roomTypeText)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            roomTypeHidden = Me.__BuildControlHid_Room_Type()
            __parser.AddParsedSubObject(roomTypeHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            roomTypeDescHidden = Me.__BuildControlHid_Room_TypeDesc()
            __parser.AddParsedSubObject(roomTypeDescHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            changableRoomCatHidden = Me.__BuildControlhdnChangableRoomCat()
            __parser.AddParsedSubObject(changableRoomCatHidden)
            ' This slice and the next both have length 273 (5915+273=6188, 6188+273=6461). Each
            ' leads into one display div and its hidden fields.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5915, 273, True))
            nursingStationDiv = Me.__BuildControlDiv_BedShift_Nursing_Station()
            __parser.AddParsedSubObject(nursingStationDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            nursingStationHidden = Me.__BuildControlHid_Nursing_Station()
            __parser.AddParsedSubObject(nursingStationHidden)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6188, 273, True))
            bedNumberDiv = Me.__BuildControlDiv_BedShift_Bed_Number()
            __parser.AddParsedSubObject(bedNumberDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            bedNumberHidden = Me.__BuildControlHid_Bed_Number()
            __parser.AddParsedSubObject(bedNumberHidden)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            bedCodeHidden = Me.__BuildControlHid_Bed_Code()
            __parser.AddParsedSubObject(bedCodeHidden)
            ' Slice 6461..6717 leads into the occupied-date input.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6461, 256, True))
            occupiedDateText = Me.__BuildControltxtOccuppiedDate()
            __parser.AddParsedSubObject(occupiedDateText)
            ' Closes two divs after the date input. Their openings come from the slices above, so
            ' removing either side unbalances the layout.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "                "))
            ' The room history div stays hidden until client script shows it. Its repeater still
            ' writes rows only when the server makes it visible.
            roomRentDiv = Me.__BuildControldivPatientRoomRent()
            __parser.AddParsedSubObject(roomRentDiv)
            ' Slice 6717..7748 sits between the history div and the two buttons.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6717, 1031, True))
            viewPreviousButton = Me.__BuildControlViewButton()
            __parser.AddParsedSubObject(viewPreviousButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            saveButton = Me.__BuildControlbtSave()
            __parser.AddParsedSubObject(saveButton)
            ' The final slice, 7748..8156, ends the panel content. The render method continues
            ' reading at 8156.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7748, 408, True))
        End Sub

        ''' <summary>
        ''' UpdateMode and ChildrenAsTriggers keep their defaults, Always and True. The panel
        ''' therefore re-renders on every asynchronous postback, and any control inside it can start
        ''' one.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim __ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel1 = __ctrl
            ' Everything built by __BuildControl__control3 sits in the panel's content template.
            ' Partial postbacks re-render these displays and hidden fields, so server-side changes
            ' to their values reach the client.
            __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            __ctrl.ID = "UpdatePanel1"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the server form and stores it in BedShifting. The ScriptManager comes first.
        ''' SummaryDiv follows, holding the progress message, two plain client divs and the
        ''' UpdatePanel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBedShifting() As HtmlForm
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.BedShifting = __ctrl
            __ctrl.ID = "BedShifting"
            Dim scriptManagerControl As ScriptManager
            Dim loadMessage As UpdateProgress
            Dim updatePanelControl As UpdatePanel
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The ScriptManager is added before the UpdateProgress and UpdatePanel. The AJAX
            ' controls need it to appear ahead of them in the tree.
            scriptManagerControl = Me.__BuildControlScriptManager1()
            __parser.AddParsedSubObject(scriptManagerControl)
            ' SummaryDiv has a fixed height of 475px, and everything from the progress message to
            ' the UpdatePanel sits inside it.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""SummaryDiv"" style=""box-sizing: border-box; width: 99.9%; height: 475px;" & vbCrLf & "        padding: 3px;"">" & vbCrLf & "        "))
            loadMessage = Me.__BuildControldivLoadMessage()
            __parser.AddParsedSubObject(loadMessage)
            ' divMessage and divDictionary are plain markup with no server control behind them, so
            ' only client script can fill or show them.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "        </div>" & vbCrLf & "        <div id=""divDictionary"" style=""display: none"">" & vbCrLf & "        </div>" & vbCrLf & "        "))
            updatePanelControl = Me.__BuildControlUpdatePanel1()
            __parser.AddParsedSubObject(updatePanelControl)
            ' Closes SummaryDiv. The trailing HTML comment is static text.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    <!--SummaryDiv""-->" & vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the page's own children and installs the render delegate. The page gets exactly
        ''' three children here, the two radios and the form, and every other control hangs beneath
        ''' the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ns_bedshifting_aspx)
            ' With event validation off, the page does not check posted values and event arguments
            ' against the ones registered while rendering.
            __ctrl.EnableEventValidation = False
            ' Culture is set before any control is built. The CurrentCulture conversions in the
            ' binding handlers and the date text written at render all use it.
            Me.InitializeCulture()
            ' The share-rent radio is built before anything else is added, which makes it child 0.
            Dim shareRentRadio As HtmlInputRadioButton = Me.__BuildControlradsharerent()
            Dim zeroRentRadio As HtmlInputRadioButton
            Dim pageForm As HtmlForm
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The two rent radios are top-level page children, outside the UpdatePanel. Partial
            ' postbacks therefore never re-render them, and their client-side state survives those
            ' postbacks.
            __parser.AddParsedSubObject(shareRentRadio)
            zeroRentRadio = Me.__BuildControlradzerorent()
            __parser.AddParsedSubObject(zeroRentRadio)
            ' The form is added last, as child 2, and the render method writes it at the end of
            ' the output.
            pageForm = Me.__BuildControlBedShifting()
            __parser.AddParsedSubObject(pageForm)
            ' Once a render delegate is set, the page writes its output through __Render__control1
            ' and not by rendering its children in turn. Any top-level child added above must also
            ' be rendered there, or it produces no output.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the whole response by hand. Resource slices are written in ascending order,
        ''' runtime values are spliced in between them, and the three page children are rendered at
        ''' fixed points. parameterContainer is the page this delegate was set on, so its Controls
        ''' are exactly the children added in __BuildControlTree.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The render slices continue the same chain from 8156 (7748+408) up to
            ' 41608+10195=51803. The literal text written between slices completes the script and
            ' markup that the slices leave open, so slice order and write order must stay
            ' together.
            Me.WriteUTF8ResourceString(__w, 8156, 1613, True)
            ' In a custom format, "/" is replaced by the current culture's date separator and "tt"
            ' by its AM/PM designator, so this text follows the culture set in InitializeCulture.
            ' hh is the 12-hour clock: 14:07:09 prints as 02:07:09 PM.
            __w.Write(DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt"))
            ' The leading quote closes the JavaScript string that the previous slice opened for
            ' the server date.
            __w.Write("'" & vbCrLf & "            var serverdate1 = Date(serverdate);" & vbCrLf & "            setMaxTime(serverdate1);" & vbCrLf & "            DrawDatePicker();" & vbCrLf & "          " & vbCrLf & "            var module='")
            ' The preceding slice ends inside a quoted JavaScript string. JavaScriptStringEncode
            ' escapes quotes, backslashes and control characters so the value cannot close that
            ' string. Request looks in QueryString, Form, Cookies and ServerVariables, in that
            ' order. A missing value is encoded as an empty string.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
            ' After slice 9769..10385, Cmodule is encoded in the same way for a second JavaScript
            ' string. Each read goes back to Request, so both spots get the same value within one
            ' request.
            Me.WriteUTF8ResourceString(__w, 9769, 616, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
            Me.WriteUTF8ResourceString(__w, 10385, 2808, True)
            ' HtmlTextWriter.Write(Object) writes nothing for Nothing, so a missing OutletCode
            ' leaves an empty spot in the output and does not throw.
            __w.Write(Session("OutletCode"))
            ' OutletCode is written again, in the same way, after slice 13193..19465.
            Me.WriteUTF8ResourceString(__w, 13193, 6272, True)
            __w.Write(Session("OutletCode"))
            Me.WriteUTF8ResourceString(__w, 19465, 309, True)
            ' HoCode appears four times in the output, and each occurrence is a fresh Session
            ' read. If session state is turned off for the application, reading Session throws.
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 19774, 6298, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 26072, 1250, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 27322, 5454, True)
            ' Indexes 0, 1 and 2 follow the order the children were added in __BuildControlTree:
            ' share-rent radio, zero-rent radio, then the form. Adding or reordering top-level
            ' children shifts these indexes and renders the wrong control in each spot.
            parameterContainer.Controls(0).RenderControl(__w)
            ' This static caption sits between the two radios. The zero-rent radio is rendered
            ' straight after it, and no caption for it is written here.
            __w.Write(" <b>Share Rent</b>  ")
            ' Both radios are written here, before the form element that is rendered at the end,
            ' so they lie outside the form. A normal form submit does not include chkSR unless
            ' client script copies the choice into a field inside the form.
            parameterContainer.Controls(1).RenderControl(__w)
            ' Rendering resumes with slice 32776..38170 after the zero-rent radio.
            Me.WriteUTF8ResourceString(__w, 32776, 5394, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 38170, 1328, True)
            ' This is the third Cmodule insertion, encoded like the other two.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
            Me.WriteUTF8ResourceString(__w, 39498, 2110, True)
            ' This string is month-first, unlike the day-first server date written earlier. Script
            ' that reads each one must parse it in the matching order.
            __w.Write(DateTime.Now.ToString("MM/dd/yyyy hh:mm:ss tt"))
            ' The largest slice, 41608..51803, comes just before the form. The form's own
            ' rendering then writes its hidden state fields and every control built beneath it.
            Me.WriteUTF8ResourceString(__w, 41608, 10195, True)
            parameterContainer.Controls(2).RenderControl(__w)
            ' Body and html are closed straight after the form, so the form is the last thing in
            ' the output.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Runs from within ProcessRequest, before the page lifecycle events. For each request it
        ''' sets up the resource pointer, then the control tree, then the file dependencies, in that
        ''' order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base call runs first, so the page's own framework setup is done before this
            ' class adds to it.
            MyBase.FrameworkInitialize()
            ' SetStringResourcePointer must run before the tree is built. Every
            ' CreateResourceBasedLiteralControl call in the tree, and every
            ' WriteUTF8ResourceString call at render, reads its markup from this shared resource
            ' by offset and length.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' The page itself is passed as the root, so the parser target in __BuildControlTree
            ' and the page are the same object.
            Me.__BuildControlTree(Me)
            ' Every instance registers the same two paths from the shared list that the
            ' constructor built.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput marks Form, QueryString and Cookies for checking. A value that looks
            ' like markup raises HttpRequestValidationException when its collection is first read,
            ' and that includes the Request("Cmodule") reads during render.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' The page uses this number as part of its view-state check. Changing it makes view
            ' state from pages rendered earlier fail to validate.
            Return 51141421
        End Function

        ''' <summary>
        ''' Forwards the request to the base page. The whole lifecycle runs inside this call,
        ''' including FrameworkInitialize, data binding and the render delegate.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
