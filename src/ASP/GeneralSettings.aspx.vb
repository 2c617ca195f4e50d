Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP

    ''' <summary>
    ''' This is the page class for ~/PP/GeneralSettings.aspx. It builds the control tree and stores
    ''' each named control in the matching field of PP_GeneralSettings, where the page logic reads
    ''' them. Controls inside the update panel and the gateway repeater exist only once their
    ''' templates are instantiated.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class pp_generalsettings_aspx
        Inherits Global.PP_GeneralSettings

        ''' <summary>
        ''' Shared by every instance in the application domain. It stays False until the first
        ''' constructor run fills __stringResource and __fileDependencies. The constructor is the
        ''' only code here that reads or writes it, and once it is True, later instances skip the
        ''' one-time block and reuse those two fields.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the object returned by ReadStringResource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer on every request. Each CreateResourceBasedLiteralControl call
        ''' in the builders then reads a slice of it by offset and length, rather than holding that
        ''' markup as a string literal in this class.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Holds the wrapped form of the two watched paths built in the constructor. It is prepared
        ''' once and then passed to AddWrappedFileDependencies in FrameworkInitialize on each
        ''' request, so the path array is not rebuilt per request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Each request gets a new instance. The constructor only sets the virtual path, fills the
        ''' shared fields on the first run and sets the script timeout. The control tree is not
        ''' built here; it is built later, in FrameworkInitialize.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' The path must match where the .aspx file lives, because it is used to resolve ~
            ' paths for this page.
            Me.AppRelativeVirtualPath = "~/PP/GeneralSettings.aspx"
            ' The shared fields are filled once per application domain, by the first instance.
            ' Later instances reuse the same string resource and dependency list.
            If (pp_generalsettings_aspx.__initialized = False) Then
                ' The resource is read once and kept in the shared field, so every later request
                ' reads its literal markup from the same object, at the offsets the builders below
                ' request.
                pp_generalsettings_aspx.__stringResource = Me.ReadStringResource()
                ' In Visual Basic the number in New String(1) is the upper bound, not the length.
                ' This array therefore has two slots, indexes 0 and 1, which are exactly the two
                ' paths assigned next. Adding a third path means raising the bound to 2.
                Dim dependencies() As String = New String(1) {}
                dependencies(0) = "~/PP/GeneralSettings.aspx"
                dependencies(1) = "~/PP/GeneralSettings.aspx.vb"
                ' ASP.NET watches both paths, and a change to either one invalidates this page
                ' type on the next request.
                pp_generalsettings_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields hold values, so an instance that
                ' finds it True already has a resource and a dependency list to use.
                pp_generalsettings_aspx.__initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30,000,000 s is about 347 days (30,000,000
            ' / 86,400 ≈ 347.2). ASP.NET applies this value only when debug compilation is off.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not wired up by name. The base
        ''' class must attach them with Handles or AddHandler, or they never run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each __BuildControl function below follows one pattern: create the control, store it in
        ''' the matching field of the base class, set its ID and attributes, and return it so the
        ''' caller can add it to its parent. The ScriptManager needs nothing beyond its ID. The form
        ''' builder adds it ahead of the update panel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlScriptmanager1() As ScriptManager
            Dim ctrl As ScriptManager = New ScriptManager()
            Me.Scriptmanager1 = ctrl
            ctrl.ID = "Scriptmanager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the hospital list. No items are added here, so the list holds nothing until
        ''' server code fills it, and SelectedValue returns an empty string while it is empty.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbHospital() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbHospital = ctrl
            ' Setting TemplateControl ties the control to this page as its owning template. Some
            ' builders below skip this step, for example those for chkAdv, txtPhysicalFile and
            ' lstPhysicalFolders.
            ctrl.TemplateControl = Me
            ' The page's style sheet theme is applied before the ID, class and style are set
            ' below. The explicit values set here therefore win over anything the skin supplies.
            ' Moving this call after them would let the skin override them.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbHospital"
            ' Each change of hospital posts back at once. Because the list sits inside
            ' updPatientList, the ScriptManager turns that into an asynchronous partial postback
            ' of the panel rather than a full page load.
            ctrl.AutoPostBack = True
            ' Attributes set through IAttributeAccessor go into the control's Attributes
            ' collection and are written out with the tag. This list gets its class that way,
            ' while the Yes/No lists further down set CssClass instead.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_option")
            ' HTML attribute names are not case-sensitive, so the browser reads the capitalised
            ' Style attribute as the inline style. That gives the list 75% of its container's
            ' width.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 75%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the checkbox beside the hospital list. It has no onclick and no AutoPostBack, so
        ''' ticking it sends nothing until the form is posted for another reason. A browser posts
        ''' nothing for an unchecked box, and on postback the control reads that absence as Checked
        ''' = False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkDefualtHospital() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkDefualtHospital = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkDefualtHospital"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the main message area. Its only child is a whitespace literal, so it renders
        ''' empty, and its display:none style keeps it hidden. Text and visibility have to be set by
        ''' other code before anything shows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDivMainMsg() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivMainMsg = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivMainMsg"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: red; margin-top: 7px; display: none; margin: 10px;" & vbCrLf & "                    font-weight: bold;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The only child is whitespace, so any message text has to be added to this div or
            ' replace its contents at run time.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the grace-days box. On a first request its Value goes into the value attribute.
        ''' On postback the control takes the posted text instead, so the starting value applies
        ''' only until the user or server code changes it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtAppGraceDays() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAppGraceDays = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 5%;")
            ctrl.Value = "1"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' An inline onkeypress handler that returns false cancels the keystroke, so only keys
            ' that numOnly accepts reach the box. Pasting or dragging text raises no keypress, so
            ' the server can still receive text that is not digits.
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
            ' maxlength is applied only by the browser, and the server still gets whatever was
            ' posted. Two characters allow at most 99 if only digits are typed. The box starts at
            ' "1" on a fresh render.
            ctrl.MaxLength = 2
            ctrl.ID = "txtAppGraceDays"
            Return ctrl
        End Function

        ''' <summary>
        ''' Each ListItem pairs Value, which the server reads through SelectedValue, with Text,
        ''' which the user sees. This one has no Selected flag, so it becomes the selection only
        ''' when the user or server code picks it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            ' "No" is preselected, so the list shows "N" until server code selects another value.
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        ''' <summary>
        ''' Adds Yes and then No, so Yes is index 0 and No is index 1. Because No carries Selected =
        ''' True, a first render shows No even though Yes comes first in the list.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control3(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control4())
            __ctrl.Add(Me.__BuildControl__control5())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbAllownewuser() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            ' The field is set right after construction, so page logic works with this exact
            ' instance. If another control were put in the tree here without updating the field,
            ' page logic would read a control that never renders or posts.
            Me.cmbAllownewuser = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbAllownewuser"
            ' The helper appends two new ListItem objects to the collection it is given and
            ' returns nothing. Each dropdown has its own helper pair, so the lists share no
            ' ListItem objects, and selecting in one never changes another.
            Me.__BuildControl__control3(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the advance booking days box. It is set up like the grace-days box, but it starts
        ''' at "7", allows three characters and uses a fixed 20px width instead of a percentage.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtAdvbookdays() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAdvbookdays = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px;")
            ctrl.Value = "7"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
            ' Three characters allow at most 999 days if only digits are typed. The box starts at
            ' "7" on a fresh render.
            ctrl.MaxLength = 3
            ctrl.ID = "txtAdvbookdays"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control7() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control6(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control7())
            __ctrl.Add(Me.__BuildControl__control8())
        End Sub

        ''' <summary>
        ''' This list and the Yes/No lists that follow, down to cmbDistDb, repeat the
        ''' cmbAllownewuser setup: skin first, CssClass input_option, a 60px width, Yes then No with
        ''' No preselected, and a builder pair of their own. A change to that shared setup has to be
        ''' made in each of them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbLabResultView() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbLabResultView = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbLabResultView"
            ' __BuildControl__control6 supplies this list's own Yes and No items. Like every
            ' helper of this kind, it fills the Items collection in place after the ID is set.
            Me.__BuildControl__control6(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control10() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control11() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control9(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control10())
            __ctrl.Add(Me.__BuildControl__control11())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbTabLabResult() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbTabLabResult = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbTabLabResult"
            Me.__BuildControl__control9(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control13() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control14() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control12(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control13())
            __ctrl.Add(Me.__BuildControl__control14())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbEnableRadResult() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbEnableRadResult = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbEnableRadResult"
            Me.__BuildControl__control12(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control16() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control15(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control16())
            __ctrl.Add(Me.__BuildControl__control17())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDonorReg() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDonorReg = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbDonorReg"
            Me.__BuildControl__control15(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control19() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control20() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control18(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control19())
            __ctrl.Add(Me.__BuildControl__control20())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbTreatment() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbTreatment = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbTreatment"
            Me.__BuildControl__control18(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control22() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control23() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control21(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control22())
            __ctrl.Add(Me.__BuildControl__control23())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbOPPackage() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbOPPackage = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbOPPackage"
            Me.__BuildControl__control21(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control25() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control26() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control24(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control25())
            __ctrl.Add(Me.__BuildControl__control26())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbPatientFileAttachments() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbPatientFileAttachments = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbPatientFileAttachments"
            Me.__BuildControl__control24(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control28() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control29() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control27(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control28())
            __ctrl.Add(Me.__BuildControl__control29())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDrView() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDrView = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbDrView"
            Me.__BuildControl__control27(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control31() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control32() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control30(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control31())
            __ctrl.Add(Me.__BuildControl__control32())
        End Sub

        ''' <summary>
        ''' Builds the mobile validation list. In the render order set by __BuildControl__control2,
        ''' it sits directly before the valid-digits box and the country-code box.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbMobileValidation() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbMobileValidation = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbMobileValidation"
            Me.__BuildControl__control30(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtnoofValidDigits() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtnoofValidDigits = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 40px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
            ' Two characters allow at most 99. There is no starting value, so a fresh render posts
            ' an empty string.
            ctrl.MaxLength = 2
            ctrl.ID = "txtnoofValidDigits"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtDefCountryCode() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtDefCountryCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 40px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Three characters, with no keypress handler, so letters and signs can be typed here.
            ctrl.MaxLength = 3
            ctrl.ID = "txtDefCountryCode"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control34() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control35() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control33(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control34())
            __ctrl.Add(Me.__BuildControl__control35())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbEnablePayment() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbEnablePayment = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbEnablePayment"
            Me.__BuildControl__control33(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control37() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control38() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control36(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control37())
            __ctrl.Add(Me.__BuildControl__control38())
        End Sub

        ''' <summary>
        ''' This is the last of the lists that put Yes first. In the page markup its box is followed
        ''' by the resource slice at offset 4402, which leads into the default lists built next.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDistDb() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDistDb = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbDistDb"
            Me.__BuildControl__control36(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' cmbDefltPrtluser, cmbDefPrtlOut, cmbDefLabOut, cmbDefPrtlDoc and cmbOpCounter share one
        ''' setup: skin, input_option class, a 150px width and no items. Each renders as an empty
        ''' select, posts nothing while empty, and returns an empty SelectedValue until server code
        ''' adds items.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDefltPrtluser() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDefltPrtluser = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 150px;")
            ctrl.ID = "cmbDefltPrtluser"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDefPrtlOut() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDefPrtlOut = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 150px;")
            ctrl.ID = "cmbDefPrtlOut"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDefLabOut() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDefLabOut = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 150px;")
            ctrl.ID = "cmbDefLabOut"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbDefPrtlDoc() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbDefPrtlDoc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 150px;")
            ctrl.ID = "cmbDefPrtlDoc"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbOpCounter() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbOpCounter = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 150px;")
            ctrl.ID = "cmbOpCounter"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the location box. It has no MaxLength and no keypress filter, so the browser
        ''' accepts text of any length and content, and only server code can limit what arrives.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtLocation() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtLocation = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70%;")
            ctrl.ID = "txtLocation"
            ' pasteable is not a standard HTML attribute. It is written out as given and has an
            ' effect only if page script reads it. The gateway text boxes further down carry the
            ' same attribute.
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "EnableSelection")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control40() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control41() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        ''' <summary>
        ''' Unlike the earlier lists, No is added before Yes here, so No is index 0 and Yes is index
        ''' 1. Code that selects by index rather than by value gets the opposite answer on this list
        ''' and on ddlinsurance.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control39(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control40())
            __ctrl.Add(Me.__BuildControl__control41())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbOTPGeneration() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbOTPGeneration = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "cmbOTPGeneration"
            Me.__BuildControl__control39(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control43() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "N"
            item.Selected = True
            item.Text = "No"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control44() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Y"
            item.Text = "Yes"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control42(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(Me.__BuildControl__control43())
            __ctrl.Add(Me.__BuildControl__control44())
        End Sub

        ''' <summary>
        ''' Built like cmbOTPGeneration, with No first and preselected. __BuildControl__control2
        ''' places it inside an option box that is hidden by CSS.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlddlinsurance() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.ddlinsurance = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 60px;")
            ctrl.ID = "ddlinsurance"
            Me.__BuildControl__control42(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the text box of the folder-mapping section. It sets no TemplateControl, no
        ''' MaxLength and no starting value, so a first render posts an empty string for it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtPhysicalFile() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtPhysicalFile = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; font-size: 1.3em;")
            ctrl.ID = "txtPhysicalFile"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt02")
            Return ctrl
        End Function

        ''' <summary>
        ''' A hidden field with no starting value. On postback the control takes whatever was
        ''' posted, so a value written into it by script reaches the server through the hidFileNo
        ''' field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlhidFileNo() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidFileNo = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFileNo"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlhidSelids() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidSelids = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSelids"
            ' The field starts as "-1" on every fresh render, and it changes only when something
            ' writes to it.
            ctrl.Value = "-1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnAddFolderPermission() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.btnAddFolderPermission = ctrl
            ctrl.ID = "btnAddFolderPermission"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton FLR")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' This is a styled div, not a button, and it raises no server event of its own.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Permit Folder View"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnpermit() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnpermit = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnpermit"
            ' The value is "perm", the same as btnremove. A type="button" input never submits by
            ' itself, and display:none keeps it off screen, so it acts only when page script
            ' triggers it.
            ctrl.Value = "perm"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the list of permitted folders. It is skinned but has no items and no CssClass, so
        ''' it starts empty. With multiple selection, the browser posts one entry for each selected
        ''' option under the list's name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControllstPhysicalFolders() As ListBox
            Dim ctrl As ListBox = New ListBox()
            Me.lstPhysicalFolders = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lstPhysicalFolders"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "height: 100px; width: 100%;")
            ' Several folders can be selected at once. Code reading the list has to walk every
            ' selected item, not just SelectedValue.
            ctrl.SelectionMode = ListSelectionMode.Multiple
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the remove action beside the folder list. It is a styled div like
        ''' btnAddFolderPermission, and it is placed just before the hidden btnremove input, in the
        ''' same way btnAddFolderPermission is placed just before btnpermit.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnRemoveFolderPermission() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.btnRemoveFolderPermission = ctrl
            ctrl.ID = "btnRemoveFolderPermission"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "ActionButton FLR")
            ' The line break and spaces inside this style value fall between CSS declarations, so
            ' they do not change the result.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-transform: capitalize;" & vbCrLf & "                                font-weight: normal;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Remove Permission"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnremove() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnremove = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnremove"
            ' This shares the value "perm" with btnpermit. It is hidden and never submits by
            ' itself; only page script can trigger it.
            ctrl.Value = "perm"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the folder-mapping section. Its children are added in render order: a resource
        ''' slice, the file text box and two hidden fields, the add action and its hidden button, a
        ''' literal that switches columns, and then the folder list, the remove action and its
        ''' hidden button.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDivPhysicalFolderMapping() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivPhysicalFolderMapping = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivPhysicalFolderMapping"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "content_box")
            ' The section starts hidden. Hiding it with CSS does not stop its inputs from being
            ' posted.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 99%; margin-left: 0px; margin-top: 10px; display: none;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' Offset 0 and length 280 take the first slice of the string resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 280, True))
            parser.AddParsedSubObject(Me.__BuildControltxtPhysicalFile())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlhidFileNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlhidSelids())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnAddFolderPermission())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnpermit())
            ' This literal opens with </div>. Every child added before it renders its own closing
            ' tag, so that </div> closes a div opened inside the resource slice at offset 0. The
            ' literal then opens the right-hand column, which the last literal of this method
            ' closes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div style=""width: 40%; float: left; height: 140px; padding: 5px; margin-left: 2%;"">" & vbCrLf & "                            Permitted Folders for Patient View" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControllstPhysicalFolders())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnRemoveFolderPermission())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnremove())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the advance booking checkbox. It is not disabled, so when ticked its state
        ''' reaches the server even while the matching list and amount box are still disabled.
        ''' Clicking it passes the checkbox element itself to EnableAdvanceBooking.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkAdv() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkAdv = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkAdv"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "EnableAdvanceBooking(this);")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbAdvProcedure() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbAdvProcedure = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 33%; margin-left: 50px;")
            ctrl.ID = "cmbAdvProcedure"
            ' The list starts disabled. Browsers don't post disabled fields, so no value for it
            ' arrives with a submit unless page script enables it first. The onclick of chkAdv
            ' runs EnableAdvanceBooking(this).
            ctrl.Enabled = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtAdvAmount() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtAdvAmount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtAdvAmount"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%; margin-left: 20%;" & vbCrLf & "                                    text-align: right;")
            ' Disabled inputs are left out of the post, so this amount reaches the server only
            ' after script enables the box. Each keystroke runs CalculateTotal(this).
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CalculateTotal(this);")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkCons() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkCons = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkCons"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "EnableConsultation(this);")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbConsProcedure() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbConsProcedure = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 33%; margin-left: 79px; margin-top: 2%;")
            ctrl.ID = "cmbConsProcedure"
            ' This works the same as the advance booking list. It posts nothing while disabled,
            ' and chkCons's onclick runs EnableConsultation(this).
            ctrl.Enabled = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtConsAmount() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtConsAmount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtConsAmount"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%; margin-left: 20%;" & vbCrLf & "                                    text-align: right;")
            ' Like the advance amount, this box posts nothing while disabled and recalculates on
            ' every keyup.
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CalculateTotal(this);")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkNewReg() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkNewReg = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkNewReg"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "EnableNewRegistration(this);")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlcmbNewRegProcedure() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.cmbNewRegProcedure = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "input_option"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 33%; margin-left: 55px; margin-top: 2%;")
            ctrl.ID = "cmbNewRegProcedure"
            ' This works the same way for new registration, with chkNewReg's onclick running
            ' EnableNewRegistration(this).
            ctrl.Enabled = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtNewRegAmount() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtNewRegAmount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtNewRegAmount"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%; margin-left: 20%;" & vbCrLf & "                                    text-align: right;")
            ' Like the other amount boxes, this posts nothing while disabled and recalculates on
            ' every keyup.
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CalculateTotal(this);")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the total box. It has no handler of its own. It comes after the three amount
        ''' boxes whose keyup runs CalculateTotal, and it is the only box in this section that users
        ''' can't type into.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtTotal() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtTotal = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTotal"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10%; margin-left: 5.2%;" & vbCrLf & "                                    text-align: right;font-size: 2em;")
            ' Unlike a disabled box, a readonly box still posts its value. The server receives
            ' whatever script placed here, while users can't type into it.
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            Return ctrl
        End Function

        ''' <summary>
        ''' chkEnablePG and chkDepAGUser share the class chkclass, and neither has an onclick.
        ''' Ticking them triggers nothing until the form is posted for another reason.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkEnablePG() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkEnablePG = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkEnablePG"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkDepAGUser() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkDepAGUser = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkDepAGUser"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 60%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            Return ctrl
        End Function

        ''' <summary>
        ''' Header builder for RptPGList. It adds one resource slice and nothing else, so the header
        ''' is fixed markup with no server controls and no bound values.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control45(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Offset 280 and length 1358 take the slice that runs from character 280 up to 1638.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(280, 1358, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control47() As DataBoundLiteralControl
            ' Two static strings around one bound value render as static(0), row number,
            ' static(1). That gives the opening of the row and first cell, the number, then the
            ' close of that cell and the opening of the next, where the link button follows.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            <tr bgcolor=""#fcfcfc"">" & vbCrLf & "                                                <td>" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                </td>" & vbCrLf & "                                                <td>" & vbCrLf & "                                                    ")
            ' The bound parts are filled only when DataBind runs on the repeater. Until then this
            ' control holds just its static strings.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control47
            Return ctrl
        End Function

        ''' <summary>
        ''' Raised through the DataBinding event once per RepeaterItem when DataBind runs on
        ''' RptPGList. It fills the single bound slot of the row-opening literal, which sits between
        ''' its two static strings.
        ''' </summary>
        Public Sub __DataBind__control47(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' BindingContainer must be a RepeaterItem. This handler only works for controls inside
            ' RptPGList's item template, and the cast fails anywhere else.
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first gateway row shows 1 and the second shows 2.
            ' The number is formatted with the current culture.
            target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control49() As DataBoundLiteralControl
            ' (1, 1) gives one static slot and one bound slot. No static string is set, so the
            ' static slot renders nothing, and the control outputs only the bound gateway name,
            ' which becomes the link's text.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control49
            Return ctrl
        End Function

        ''' <summary>
        ''' DataItem is indexed by column name through late binding. The bound source must therefore
        ''' expose a default indexer that takes a string, as a DataRowView does.
        ''' </summary>
        Public Sub __DataBind__control49(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Convert.ToString turns DBNull into an empty string, so a gateway with no name
            ' renders as an empty link rather than failing. A column missing from the data row
            ' still throws.
            target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("PGC_PAYGATEWAYNAME"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds the gateway name link in each row. A LinkButton renders as an anchor that posts
        ''' back through script. Because the repeater sits inside updPatientList, that click becomes
        ''' a partial postback of the panel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control48() As LinkButton
            Dim ctrl As LinkButton = New LinkButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lnkName"
            ctrl.CommandName = "ViewDetails"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "color: #727272;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The link's text comes from this child literal rather than from the Text property, so
            ' the gateway name appears only after DataBind fills the literal's bound slot.
            parser.AddParsedSubObject(Me.__BuildControl__control49())
            ' During DataBind the link raises its own DataBinding event, which sets
            ' CommandArgument, before it binds the child literal that supplies its text.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control48
            Return ctrl
        End Function

        Public Sub __DataBinding__control48(ByVal sender As Object, ByVal e As System.EventArgs)
            ' sender is the LinkButton that raised DataBinding. Casting its BindingContainer to
            ' RepeaterItem gives the row whose data item supplies PG_SLNO.
            Dim target As LinkButton = CType(sender, LinkButton)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The gateway serial number travels as the command argument, together with CommandName
            ' "ViewDetails". A handler for the repeater's ItemCommand receives both and can tell
            ' which row was clicked.
            target.CommandArgument = System.Convert.ToString(Container.DataItem("PG_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control50() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidpgcode"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control50
            Return ctrl
        End Function

        Public Sub __DataBinding__control50(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' This is the same PG_SLNO value as the link's command argument. Here it is posted
            ' with the form, so page script can read it without a postback.
            target.Value = System.Convert.ToString(Container.DataItem("PG_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control51() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidpgcdesc"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control51
            Return ctrl
        End Function

        Public Sub __DataBinding__control51(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' This holds the same gateway name that is shown as the link text.
            target.Value = System.Convert.ToString(Container.DataItem("PGC_PAYGATEWAYNAME"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control52() As DataBoundLiteralControl
            ' Three static strings around two bound values render as static(0), clinic name,
            ' static(1), service provider, static(2). Each static string closes one cell and opens
            ' the next, so the default checkbox lands in the last cell.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                </td>" & vbCrLf & "                                                <td>" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                </td>" & vbCrLf & "                                                <td>" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(2, vbCrLf & "                                                </td>" & vbCrLf & "                                                <td>" & vbCrLf & "                                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control52
            Return ctrl
        End Function

        ''' <summary>
        ''' The first bound slot receives CLINICNAME and the second PGC_SERVICEPROVIDER. Swapping
        ''' the indexes would swap those two cells in every row.
        ''' </summary>
        Public Sub __DataBind__control52(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("CLINICNAME"), System.Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("PGC_SERVICEPROVIDER"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control53() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkDefault"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chDef")
            ' Every row's default checkbox shares the class chDef and runs MutualCheckBox(this)
            ' when clicked.
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "MutualCheckBox(this);")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control53
            Return ctrl
        End Function

        ''' <summary>
        ''' Checked is set only during DataBind. On a postback without rebinding, the box takes its
        ''' state from the posted form instead, so the user's last click is what the server sees.
        ''' </summary>
        Public Sub __DataBinding__control53(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputCheckBox = CType(sender, HtmlInputCheckBox)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The box is checked only when DEFAULTVAL equals "Y". Any other value, "N" included,
            ' leaves it unchecked.
            target.Checked = (Container.DataItem("DEFAULTVAL") = "Y")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control46(ByVal __ctrl As Control)
            ' This builder runs once per data item. The controls it creates get fixed IDs
            ' (lnkName, hidpgcode, hidpgcdesc, chkDefault) and are not stored in page fields. Each
            ' RepeaterItem is a naming container, so the IDs can repeat per row, and server code
            ' reaches them through FindControl on the item.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.__BuildControl__control47())
            parser.AddParsedSubObject(Me.__BuildControl__control48())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            parser.AddParsedSubObject(Me.__BuildControl__control50())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            parser.AddParsedSubObject(Me.__BuildControl__control51())
            ' Between them, the literals produce five cells per row: the row number; the name link
            ' with the two hidden fields; the clinic name; the service provider; and the default
            ' checkbox.
            parser.AddParsedSubObject(Me.__BuildControl__control52())
            parser.AddParsedSubObject(Me.__BuildControl__control53())
            ' This closes the last cell and the row opened by the first literal of this template.
            ' The opening and closing parts must stay in step, or the table breaks.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </td>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                        "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control54(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' This emits only the closing table tag. The rows from the item template sit inside
            ' whatever the header opens, so header and footer must change together.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </table>" & vbCrLf & "                                        "))
        End Sub

        ''' <summary>
        ''' Builds the gateway repeater. No data source is set here, so it has no rows until server
        ''' code sets DataSource and calls DataBind. On a postback without a new DataBind, it
        ''' rebuilds its rows from view state: the item template runs again, but the binding
        ''' handlers do not, and DataItem is Nothing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRptPGList() As Repeater
            Dim ctrl As Repeater = New Repeater()
            Me.RptPGList = ctrl
            ' There are header, item and footer templates, but only the item template carries
            ' bound values.
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control45))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control46))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control54))
            ctrl.ID = "RptPGList"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivPGDetails() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divPGDetails = ctrl
            ctrl.ID = "divPGDetails"
            ' The div starts hidden and is shown only by script. Fields inside it are still posted
            ' while it is hidden.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 99.2%; margin-left: 3px; margin-top: 2px;" & vbCrLf & "                                height: 140px; display: none;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' Offset 1638 and length 377 start where the repeater header's slice ends.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1638, 377, True))
            parser.AddParsedSubObject(Me.__BuildControlRptPGList())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </div>" & vbCrLf & "                            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the payment section. Three rows each hold a checkbox, its label, a disabled
        ''' procedure list and a disabled amount box. After them come the total box, the two gateway
        ''' checkboxes and divPGDetails, with resource slices at 2015, 2405, 2697 and 3245 in
        ''' between.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlDivPaymentDetailsDiv() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivPaymentDetailsDiv = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivPaymentDetailsDiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "content_box")
            ' The section starts hidden, and its inputs still post unless they are disabled.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 99%;" & vbCrLf & "                        margin-left: 0px; margin-top: 10px; display: none;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2015, 390, True))
            parser.AddParsedSubObject(Me.__BuildControlchkAdv())
            ' The label targets chkAdv by its literal ID. The same rule applies to the labels for
            ' chkCons, chkNewReg and chkEnablePG below.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <label for=""chkAdv"" style=""cursor:pointer;"">" & vbCrLf & "                                    <b>For Advance Booking</b></label>" & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlcmbAdvProcedure())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControltxtAdvAmount())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <div class=""Clear"">" & vbCrLf & "                                </div>" & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlchkCons())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <label for=""chkCons"" style=""cursor:pointer;"">" & vbCrLf & "                                    <b>For Consultation</b></label>" & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlcmbConsProcedure())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControltxtConsAmount())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <div class=""Clear"">" & vbCrLf & "                                </div>" & vbCrLf & "                                 "))
            parser.AddParsedSubObject(Me.__BuildControlchkNewReg())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 <label for=""chkNewReg"" style=""cursor:pointer;"">" & vbCrLf & "                                    <b>For New Registration</b></label>" & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlcmbNewRegProcedure())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControltxtNewRegAmount())
            ' 2015 + 390 = 2405, so this slice continues exactly where the section's first slice
            ' ended.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2405, 292, True))
            parser.AddParsedSubObject(Me.__BuildControltxtTotal())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2697, 548, True))
            parser.AddParsedSubObject(Me.__BuildControlchkEnablePG())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <label for=""chkEnablePG"">" & vbCrLf & "                                    <b>Enable Payment Gateway</b></label>" & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlchkDepAGUser())
            ' 3245 + 284 = 3529, which is where the opening slice of __BuildControl__control2
            ' starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3245, 284, True))
            parser.AddParsedSubObject(Me.__BuildControldivPGDetails())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' A second message div, set up like DivMainMsg. It is placed inside the plain DivUpdate
        ''' div and renders empty and hidden.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivMessage() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divMessage = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divMessage"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: red; margin-top: 7px; display: none; margin: 10px;" & vbCrLf & "                            font-weight: bold;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' A hidden field with no starting value. Whatever script writes into it is posted and can
        ''' be read through the hidMode field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlhidMode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidMode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMode"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnUpdate() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnUpdate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnUpdate"
            ' This button is hidden and of type button. It acts only when page script triggers it.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtnSavePayment() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnSavePayment = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnSavePayment"
            ' Like btnUpdate, this button is hidden and acts only when script triggers it.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' An empty, hidden div. Nothing is shown until other code gives it content and changes its
        ''' style.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlSvingMasg() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.SvingMasg = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SvingMasg"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the gateway name box. Mandatory is only a CSS class here; nothing in this class
        ''' checks that the box is filled.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtGatewayName() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtGatewayName = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtGatewayName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
            ' maxlength 100 is applied only by the browser, not on the server.
            ctrl.MaxLength = 100
            ' Placeholder text appears only while the box is empty and is never posted as its
            ' value.
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Payment Gateway Name")
            Return ctrl
        End Function

        ''' <summary>
        ''' A page-level hidden field. It is separate from the per-row hidpgcode fields in the
        ''' repeater, and the two IDs differ only by letter case: hidPgcode here, hidpgcode in each
        ''' row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlhidPgcode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidPgcode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidPgcode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Unlike the name and URL boxes, this box sets no MaxLength, so the browser accepts any
        ''' length. The same holds for the hash key and service provider boxes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtMerchantID() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtMerchantID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtMerchantID"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Merchant ID")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtSaltKey() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSaltKey = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSaltKey"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Hash Key")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtServiceProvider() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtServiceProvider = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtServiceProvider"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Service Provider")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtBaseUrl() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtBaseUrl = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtBaseUrl"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            ' maxlength 250 is applied only by the browser. The success and failure URL boxes use
            ' the same limit.
            ctrl.MaxLength = 250
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Base Url")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtSuccessUrl() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSuccessUrl = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSuccessUrl"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            ctrl.MaxLength = 250
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Success Url")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltxtFailureUrl() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtFailureUrl = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtFailureUrl"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            ctrl.MaxLength = 250
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Failure Url")
            Return ctrl
        End Function

        ''' <summary>
        ''' A checkbox in the gateway form with no onclick and no starting state. It renders
        ''' unchecked until server code sets Checked.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlchkActive() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkActive = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkActive"
            Return ctrl
        End Function

        ''' <summary>
        ''' The div is positioned absolutely and starts hidden. When something shows it, it overlays
        ''' nearby content rather than pushing that content down.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControldivPGSuccess() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divPGSuccess = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divPGSuccess"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "divMessage")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; position: absolute;" & vbCrLf & "                            width: 94%;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the whole content template of updPatientList in render order: the hospital row,
        ''' the main message, the settings boxes, the folder-mapping section, the payment section,
        ''' the update area and the gateway form. Resource slices from offset 3529 up to 9201 supply
        ''' the markup between these controls.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Offset 3529 and length 446 continue directly from the slice ending at 3529.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3529, 446, True))
            parser.AddParsedSubObject(Me.__BuildControlcmbHospital())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        "))
            parser.AddParsedSubObject(Me.__BuildControlchkDefualtHospital())
            ' The label's for attribute targets the checkbox ID as written. It keeps working only
            ' while the checkbox's client ID equals its server ID, so moving the checkbox into a
            ' naming container would break the link.
            parser.AddParsedSubObject(New LiteralControl("<label for=""chkDefualtHospital"" style=""cursor:pointer;""> Mark as default</label>" & vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""clear"">" & vbCrLf & "                </div>" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlDivMainMsg())
            ' 3975 = 3529 + 446, so this slice picks up exactly where the first slice of this
            ' template ended.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3975, 427, True))
            parser.AddParsedSubObject(Me.__BuildControltxtAppGraceDays())
            ' The literals between builder calls carry the visible labels. Each one closes the
            ' previous option box and opens the next, so every control lands inside the box opened
            ' by the literal just before it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"">" & vbCrLf & "                            Allow <b>New User Registration</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbAllownewuser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Appointment <b>Advance Booking Days</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControltxtAdvbookdays())
            parser.AddParsedSubObject(New LiteralControl("                            " & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"">" & vbCrLf & "                            Enable <b>Lab Result View</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbLabResultView())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"">" & vbCrLf & "                            Enable <b>Tabular Lab Result View</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbTabLabResult())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box  W40 FLL"">" & vbCrLf & "                            Enable <b>Radiology Result View</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbEnableRadResult())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Enable <b>Blood Donor</b> Registration" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbDonorReg())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Enable <b>Consultation History</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbTreatment())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Enable outpatient <b>Package Booking</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbOPPackage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Enable Patient <b>File Attachments</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbPatientFileAttachments())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Result View <b>After Doctor Verification</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbDrView())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Enable Patient <b>Mobile Validation</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbMobileValidation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            No of <b>Valid Digits</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControltxtnoofValidDigits())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Default <b>Country Code</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControltxtDefCountryCode())
            ' The HTML comment at the start of this literal reaches the browser but has no effect.
            ' txtDefCountryCode has no keypress handler, unlike the other number boxes.
            parser.AddParsedSubObject(New LiteralControl("<!--onkeypress=""return numOnly(event);""-->" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box  W40 FLL"">" & vbCrLf & "                            Enable <b>Payment For Appointment</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbEnablePayment())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                         <div class=""option_box  W40 FLL"">" & vbCrLf & "                            Enable <b>Distributed Database</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbDistDb())
            ' 4402 = 3975 + 427. This slice sits between the distributed database list and the
            ' first of the default lists.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4402, 289, True))
            parser.AddParsedSubObject(Me.__BuildControlcmbDefltPrtluser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Default <b>Portal Outlet</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbDefPrtlOut())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box W40 FLL"" style=""width: 100%"">" & vbCrLf & "                            Default <b>Billing Outlet</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbDefLabOut())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box  W40 FLL"">" & vbCrLf & "                            Default <b>Portal Doctor</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbDefPrtlDoc())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & vbCrLf & "                        <div class=""option_box  W40 FLL"" style=""height:4%;"">" & vbCrLf & "                            Default <b>Portal OP Counter</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbOpCounter())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & vbCrLf & "                         <div class=""option_box  W40 FLL""  style=""width: 100%"">" & vbCrLf & "                             <b>Location</b>" & vbCrLf & "                          "))
            parser.AddParsedSubObject(Me.__BuildControltxtLocation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""option_box  W40 FLL"">" & vbCrLf & "                            Enable <b>OTP Generation</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlcmbOTPGeneration())
            ' The insurance list is hidden only by CSS. It is still posted with every submit and
            ' keeps its "N" default unless something changes it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                       <div class=""option_box  W40 FLL"" style=""display:none;"">" & vbCrLf & "                            Enable <b>Insurance Validation</b>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlddlinsurance())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & "                    <div class=""clear"">" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            ' The folder-mapping section and the payment section are added as whole subtrees, and
            ' each starts hidden through its own style.
            parser.AddParsedSubObject(Me.__BuildControlDivPhysicalFolderMapping())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""clear"">" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlDivPaymentDetailsDiv())
            ' DivUpdate is a plain div in markup, not a server control. It has no field on the
            ' page class, and its ID is written out exactly as given.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""clear"">" & vbCrLf & "                    </div>" & vbCrLf & "                    <div id=""DivUpdate"">" & vbCrLf & "                        "))
            parser.AddParsedSubObject(Me.__BuildControldivMessage())
            ' 4691 = 4402 + 289. This slice follows divMessage and leads to the hidden mode field
            ' and the two hidden buttons.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4691, 425, True))
            parser.AddParsedSubObject(Me.__BuildControlhidMode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnUpdate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnSavePayment())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        "))
            parser.AddParsedSubObject(Me.__BuildControlSvingMasg())
            ' 5116 = 4691 + 425. From here on, the gateway form alternates fixed slices with its
            ' text boxes at 5861, 6171, 6484, 6799, 7106, 7416 and 7726. Each offset is the
            ' previous offset plus the previous length.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5116, 745, True))
            parser.AddParsedSubObject(Me.__BuildControltxtGatewayName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(Me.__BuildControlhidPgcode())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5861, 310, True))
            parser.AddParsedSubObject(Me.__BuildControltxtMerchantID())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6171, 313, True))
            parser.AddParsedSubObject(Me.__BuildControltxtSaltKey())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6484, 315, True))
            parser.AddParsedSubObject(Me.__BuildControltxtServiceProvider())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6799, 307, True))
            parser.AddParsedSubObject(Me.__BuildControltxtBaseUrl())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7106, 310, True))
            parser.AddParsedSubObject(Me.__BuildControltxtSuccessUrl())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7416, 310, True))
            parser.AddParsedSubObject(Me.__BuildControltxtFailureUrl())
            ' This literal closes the cell and row that hold the failure URL box and opens the row
            ' for chkActive. The gateway fields therefore sit in a table whose opening tags come
            ' from the slices above.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            parser.AddParsedSubObject(Me.__BuildControlchkActive())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7726, 372, True))
            parser.AddParsedSubObject(Me.__BuildControldivPGSuccess())
            ' Offset 8098 and length 1103 end at 9201, where the page-level slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8098, 1103, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlupdPatientList() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.updPatientList = ctrl
            ' Everything built in __BuildControl__control2 lives inside this panel's content
            ' template. The fields it assigns, such as cmbHospital, stay Nothing until the panel
            ' instantiates that template, not when the page tree is first built. Any postback from
            ' inside is a partial update that re-renders the whole settings area.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "updPatientList"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the page's server form. Everything that posts back, including the update panel's
        ''' content, lives inside it, and ASP.NET allows only one visible server form per page.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlformGenSettings() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.formGenSettings = ctrl
            ctrl.ID = "formGenSettings"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlScriptmanager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""content_box"">" & vbCrLf & "           " & vbCrLf & "        <h2>" & vbCrLf & "            General Settings</h2>" & vbCrLf & "        "))
            ' The ScriptManager was added to the form just before this panel. ASP.NET AJAX
            ' requires the ScriptManager to appear before any control that needs it, so moving it
            ' below the panel breaks partial rendering.
            parser.AddParsedSubObject(Me.__BuildControlupdPatientList())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "        </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Called once, from FrameworkInitialize, with the page itself as __ctrl. The top level
        ''' therefore gets three children: a page-level resource slice, the form and a closing
        ''' literal.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As pp_generalsettings_aspx)
            ' Culture is set before any control is created. Values formatted while building or
            ' binding, such as row numbers, use the request's culture.
            Me.InitializeCulture()
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Offset 9201 and length 20167 make this slice end at character 29368. The resource
            ' slices used across this page tile it with no gaps or overlaps: 0+280=280,
            ' 280+1358=1638, 1638+377=2015, and so on up to 8098+1103=9201, where this slice
            ' starts. Changing one slice's length means shifting the offset of every slice after
            ' it.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9201, 20167, True))
            parser.AddParsedSubObject(Me.__BuildControlformGenSettings())
            ' These closing body and html tags match opening tags that can come only from the
            ' slice at offset 9201, the page's only earlier child.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Runs once per request, from the base page's request processing and before Init. It
        ''' builds the control tree, so every control outside a template exists by the time the page
        ''' events run.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, so the request context is ready before the
            ' resource pointer and tree are set up.
            MyBase.FrameworkInitialize()
            ' The string resource pointer has to be set before the tree is built. Every
            ' CreateResourceBasedLiteralControl call below reads its markup from that resource by
            ' offset and length, so swapping these two lines would leave those literals with
            ' nothing to read from.
            Me.SetStringResourcePointer(pp_generalsettings_aspx.__stringResource, 0)
            ' Builds the tree on this instance. Each builder writes its control into the page's
            ' matching field as it goes, except the per-row repeater controls, which have no page
            ' fields.
            Me.__BuildControlTree(Me)
            ' This registers the two watched paths that the constructor prepared once for all
            ' instances.
            Me.AddWrappedFileDependencies(pp_generalsettings_aspx.__fileDependencies)
            ' This turns on request validation for the page. Any read of Form, QueryString or
            ' Cookies after this point throws HttpRequestValidationException if a value looks like
            ' markup. That includes text typed into the gateway name and URL boxes.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' This fixed value identifies this page's control hierarchy to the page framework,
            ' which uses it when checking posted view state against this page type.
            Return 1670350196
        End Function

        ''' <summary>
        ''' Only forwards to the base page, which runs FrameworkInitialize and the rest of the page
        ''' life cycle for this request.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
