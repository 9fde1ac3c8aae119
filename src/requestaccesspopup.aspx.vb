' Builds the whole control tree of the request-access popup page in code. FrameworkInitialize
' points the page at a shared string resource, then __BuildControlTree adds the doctype text, the
' head from __BuildControlHead1 and the form from __BuildControlform1. Each of those calls smaller
' builder functions that create one control, assign it to a member such as Me.Reason, set its
' properties and return it for the parent to add. Shared fields hold the string resource and the
' file dependency list; the first constructor call fills them and every later instance reuses
' them. Two RadCodeBlock render delegates write script and text at render time, using the Reason
' box's client id and session values. Beside that text, the page shows a reason textbox with a
' required validator, a user combo box, and Submit and Cancel links.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Derives from the code-behind page class, and only adds control construction here. Members
    ''' such as Reason, Title and SubmitButton are assigned by the builders but are not declared in
    ''' this class, so they come from that base.
    ''' </summary>
    Public Class passwords_shared_requestaccesspopup_aspx
        Inherits Global.passwords_shared_requestaccesspopup

        ''' <summary>
        ''' The first constructor call sets this flag, so the resource read and dependency wrapping
        ''' happen once per application domain rather than once per request.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the string resource block returned by ReadStringResource. FrameworkInitialize
        ''' hands it to SetStringResourcePointer, so that WriteUTF8ResourceString and
        ''' CreateResourceBasedLiteralControl can cut slices out of it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Holds the wrapped list of the .aspx and .aspx.vb paths, which FrameworkInitialize adds
        ''' to each instance as file dependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' The virtual path is set on every instance before the init check, because each page
            ' object needs its own value, while the shared data below is filled only once.
            Me.AppRelativeVirtualPath = "~/passwords/shared/requestaccesspopup.aspx"
            If Not passwords_shared_requestaccesspopup_aspx.__initialized Then
                passwords_shared_requestaccesspopup_aspx.__stringResource = Me.ReadStringResource()
                ' New String(1) gives an upper bound of 1, so the array holds exactly the two
                ' paths assigned next.
                Dim dependencies() As String = New String(1) {}
                dependencies(0) = "~/passwords/shared/requestaccesspopup.aspx"
                dependencies(1) = "~/passwords/shared/requestaccesspopup.aspx.vb"
                passwords_shared_requestaccesspopup_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                passwords_shared_requestaccesspopup_aspx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means handlers named by convention, such as Page_Load, are not wired
        ''' automatically; any page event handler must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlStylesheetLink() As HtmlLink
            Dim __ctrl As HtmlLink
            __ctrl = New HtmlLink()
            ' The ~ prefix is resolved against the application root, so the stylesheet is found
            ' however deep this page sits.
            __ctrl.Href = "~/App_Themes/stylesheet-8000.css"
            ' HtmlLink has no typed properties for rel and type, so they go through
            ' IAttributeAccessor and render as plain attributes.
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPageTitle() As HtmlTitle
            Dim __ctrl As HtmlTitle
            ' The title element starts empty, so any title text has to be set on the page at run
            ' time.
            __ctrl = New HtmlTitle()
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllitHead() As Literal
            Dim __ctrl As Literal
            __ctrl = New Literal()
            ' Assigning the member before returning lets code-behind write head markup into
            ' litHead later in the life cycle.
            Me.litHead = __ctrl
            __ctrl.ID = "litHead"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock1() As Global.Telerik.Web.UI.RadCodeBlock
            Dim __ctrl As Global.Telerik.Web.UI.RadCodeBlock
            __ctrl = New Global.Telerik.Web.UI.RadCodeBlock()
            Me.RadCodeBlock1 = __ctrl
            __ctrl.ID = "RadCodeBlock1"
            ' The render delegate replaces normal child rendering. The script below is therefore
            ' produced at render time, when Reason already exists and has its final ClientID.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderRadCodeBlock1))
            Return __ctrl
        End Function

        Private Sub __RenderRadCodeBlock1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The emitted script calls ResizeWindow once the DOM is ready. It depends on jQuery,
            ' which the head loads through a script tag placed before this block.
            __w.Write(vbCrLf & "<script type=""text/javascript"">" & vbCrLf & vbCrLf & "    $(document).ready(function () {" & vbCrLf & "        ResizeWindow();" & vbCrLf & vbCrLf & "        document.getElementById('")
            ' Writes the textbox's client id into the getElementById call, so the script finds the
            ' element whatever naming-container prefix it is given.
            __w.Write(Me.Reason.ClientID)
            ' Continues the script with the first 1436 bytes of the shared string resource,
            ' starting at offset 0; True is the ASCII-only flag.
            Me.WriteUTF8ResourceString(__w, 0, 1436, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim __ctrl As HtmlHead
            ' Passing "head" as the tag name makes the control render as that element and lets the
            ' page add header content through it.
            __ctrl = New HtmlHead("head")
            Me.Head1 = __ctrl
            __ctrl.ID = "Head1"
            Dim linkControl As HtmlLink = Me.__BuildControlStylesheetLink()
            Dim titleControl As HtmlTitle
            Dim headLiteral As Literal
            Dim codeBlock As Global.Telerik.Web.UI.RadCodeBlock
            ' Children are added in render order: stylesheet link, script tags, title, litHead, a
            ' resource slice, then the code block.
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(linkControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf & "    "))
            titleControl = Me.__BuildControlPageTitle()
            __parser.AddParsedSubObject(titleControl)
            headLiteral = Me.__BuildControllitHead()
            __parser.AddParsedSubObject(headLiteral)
            ' Offset 1436 starts right where the 0-plus-1436 slice in __RenderRadCodeBlock1 ends.
            ' This slice's 414 bytes end at 1850, where the main panel's first slice begins, so
            ' the resource is read as one chain of consecutive slices.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1436, 414, True))
            codeBlock = Me.__BuildControlRadCodeBlock1()
            __parser.AddParsedSubObject(codeBlock)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadScriptManager1() As Global.Telerik.Web.UI.RadScriptManager
            Dim __ctrl As Global.Telerik.Web.UI.RadScriptManager
            __ctrl = New Global.Telerik.Web.UI.RadScriptManager()
            Me.RadScriptManager1 = __ctrl
            __ctrl.ID = "RadScriptManager1"
            ' ScriptManager timeouts are in seconds, so 3600 lets an asynchronous postback run for
            ' up to an hour before the client stops waiting.
            __ctrl.AsyncPostBackTimeout = 3600
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadAjaxManager1() As Global.Telerik.Web.UI.RadAjaxManager
            Dim __ctrl As Global.Telerik.Web.UI.RadAjaxManager
            __ctrl = New Global.Telerik.Web.UI.RadAjaxManager()
            Me.RadAjaxManager1 = __ctrl
            ' ApplyStyleSheetSkin runs before the other assignments, so values set afterwards win
            ' over the theme's stylesheet skin. Every builder that calls it follows the same
            ' order.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadAjaxManager1"
            ' Goes in as the attribute string "3600" through IAttributeAccessor instead of a typed
            ' property.
            CType(__ctrl, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As Image
            Dim __ctrl As Image
            __ctrl = New Image()
            Me.Image2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Image2"
            ' The ~ path is resolved from the application root when the image renders.
            __ctrl.ImageUrl = "~/images/black-request-access-16.png"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadCodeBlock3() As Global.Telerik.Web.UI.RadCodeBlock
            Dim __ctrl As Global.Telerik.Web.UI.RadCodeBlock
            __ctrl = New Global.Telerik.Web.UI.RadCodeBlock()
            Me.RadCodeBlock3 = __ctrl
            __ctrl.ID = "RadCodeBlock3"
            ' As with RadCodeBlock1, a render delegate produces the output, so the session values
            ' are read fresh on each request at render time.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderRadCodeBlock3))
            Return __ctrl
        End Function

        Private Sub __RenderRadCodeBlock3(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "                        ")
            ' Any RA_PasswordID other than "0" selects wording for a single password, showing its
            ' title and list name. For example, "12" shows both, while "0" shows only the list
            ' name for the whole list.
            If Session("RA_PasswordID") <> "0" Then
                __w.Write(vbCrLf & "                            To request access to the Password <strong>'")
                ' Each session value is HTML-encoded before writing, so characters such as < or &
                ' in a title appear as text instead of altering the markup.
                __w.Write(HttpUtility.HtmlEncode(Session("RA_Title")))
                __w.Write("' (")
                __w.Write(HttpUtility.HtmlEncode(Session("PasswordList")))
                __w.Write(")</strong> with the details below, please specify a reason why and click on the 'Submit' button." & vbCrLf & "                        ")
            Else
                __w.Write(vbCrLf & "                            To request access to the Password List <strong>'")
                __w.Write(HttpUtility.HtmlEncode(Session("PasswordList")))
                __w.Write("'</strong> with the details below, please specify a reason why and click on the 'Submit' button." & vbCrLf & "                        ")
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlPasswordList() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            ' The label is created empty, and its text comes from elsewhere. Its position on the
            ' page is decided by __BuildControlMainPanel, not here; the same holds for the labels
            ' below.
            Me.PasswordList = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PasswordList"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDescription1() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.Description1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Description1"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.Title = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Title"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDescription2() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.Description2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Description2"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPermissions() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.Permissions = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Permissions"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlUserName() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.UserName = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "UserName"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlReason() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.Reason = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Reason"
            ' With MultiLine mode, Rows 7 renders a textarea seven lines high; its 340 pixel width
            ' sits just under the 345 pixel combo box.
            __ctrl.Rows = 7
            __ctrl.Width = New Unit(340.0, UnitType.Pixel)
            __ctrl.TextMode = TextBoxMode.MultiLine
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSendRequestToComboBox() As Global.Telerik.Web.UI.RadComboBox
            Dim __ctrl As Global.Telerik.Web.UI.RadComboBox
            __ctrl = New Global.Telerik.Web.UI.RadComboBox()
            Me.SendRequestToComboBox = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SendRequestToComboBox"
            ' The skin is assigned after ApplyStyleSheetSkin, so a theme value cannot replace it.
            __ctrl.Skin = "Metro"
            __ctrl.Width = New Unit(345.0, UnitType.Pixel)
            __ctrl.AutoPostBack = False
            __ctrl.MaxHeight = New Unit(300.0, UnitType.Pixel)
            __ctrl.DropDownWidth = New Unit(310.0, UnitType.Pixel)
            __ctrl.NoWrap = True
            __ctrl.CausesValidation = False
            ' Contains matches typed text anywhere in an item's text. Because AllowCustomText is
            ' False, only existing items can be chosen.
            __ctrl.Filter = Global.Telerik.Web.UI.RadComboBoxFilter.Contains
            __ctrl.AllowCustomText = False
            __ctrl.MarkFirstMatch = False
            ' Bound data must expose UserName and UserID fields: names are shown as item text, and
            ' the selected value is the user id.
            __ctrl.DataTextField = "UserName"
            __ctrl.DataValueField = "UserID"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRequiredFieldValidator1() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator
            __ctrl = New RequiredFieldValidator()
            Me.RequiredFieldValidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RequiredFieldValidator1"
            ' ControlToValidate names the server ID, which is resolved within the same naming
            ' container; changing the textbox's ID breaks this link.
            __ctrl.ControlToValidate = "Reason"
            ' Display None keeps the message out of the page flow, leaving the ValidationSummary
            ' below as the only place the user sees it.
            __ctrl.Display = ValidatorDisplay.None
            __ctrl.ErrorMessage = "Reason is a required field"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlValidationSummary1() As ValidationSummary
            Dim __ctrl As ValidationSummary
            __ctrl = New ValidationSummary()
            Me.ValidationSummary1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ValidationSummary1"
            __ctrl.Height = New Unit(67.0, UnitType.Pixel)
            ' With ShowMessageBox True and ShowSummary False, failures show only as an alert. For
            ' example, submitting an empty Reason pops up "Reason is a required field".
            __ctrl.ShowMessageBox = True
            __ctrl.ShowSummary = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSubmitButton() As LinkButton
            Dim __ctrl As LinkButton
            __ctrl = New LinkButton()
            Me.SubmitButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SubmitButton"
            ' Submit keeps the default CausesValidation, so clicking it runs the Reason validator
            ' before any postback.
            __ctrl.Text = "Submit"
            __ctrl.CssClass = "stLink2"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As LinkButton
            Dim __ctrl As LinkButton
            __ctrl = New LinkButton()
            Me.CancelButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CancelButton"
            __ctrl.Text = "Cancel"
            __ctrl.CssClass = "stLink2"
            ' CausesValidation False lets Cancel work while Reason is empty; the client-side
            ' Cancel_Clicked call runs first on click.
            __ctrl.CausesValidation = False
            __ctrl.OnClientClick = "Cancel_Clicked();"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 30px;")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMainPanel() As Global.Telerik.Web.UI.RadAjaxPanel
            Dim __ctrl As Global.Telerik.Web.UI.RadAjaxPanel
            __ctrl = New Global.Telerik.Web.UI.RadAjaxPanel()
            Me.MainPanel = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "MainPanel"
            Dim __parser As IParserAccessor
            ' Width and height of 100 percent make the panel fill the outer container; as a
            ' RadAjaxPanel, its content can be refreshed by asynchronous postbacks.
            __ctrl.Width = New Unit(100.0, UnitType.Percentage)
            __ctrl.Height = New Unit(100.0, UnitType.Percentage)
            __ctrl.CssClass = "mainPanel"
            __parser = CType(__ctrl, IParserAccessor)
            ' Static markup, controls and resource slices are added in strict render order, so
            ' moving a call moves that element on the page.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""innerPageContainer"" class=""innerPageContainer"">" & vbCrLf & "     <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf & "    <div class=""title"">"))
            __parser.AddParsedSubObject(Me.__BuildControlImage2())
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;Request Password List Access</div> " & vbCrLf & "    <div class=""line"" style=""width: 270px;""></div>  " & vbCrLf & "        <div style=""padding: 10px; padding-top: 20px;"">" & vbCrLf & "                        "))
            __parser.AddParsedSubObject(Me.__BuildControlRadCodeBlock3())
            ' The slice chain continues: 1850+561=2411, 2411+306=2717, 2717+303=3020,
            ' 3020+302=3322, 3322+334=3656, 3656+353=4009, ending at 4009+383=4392. Each slice
            ' picks up exactly where the previous one ended.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1850, 561, True))
            __parser.AddParsedSubObject(Me.__BuildControlPasswordList())
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            __parser.AddParsedSubObject(Me.__BuildControlDescription1())
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2411, 306, True))
            __parser.AddParsedSubObject(Me.__BuildControlTitle())
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            __parser.AddParsedSubObject(Me.__BuildControlDescription2())
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2717, 303, True))
            __parser.AddParsedSubObject(Me.__BuildControlPermissions())
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3020, 302, True))
            __parser.AddParsedSubObject(Me.__BuildControlUserName())
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3322, 334, True))
            __parser.AddParsedSubObject(Me.__BuildControlReason())
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3656, 353, True))
            __parser.AddParsedSubObject(Me.__BuildControlSendRequestToComboBox())
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4009, 383, True))
            ' The validator finds Reason by ID, so its position after the textbox affects only
            ' where it sits in the markup.
            __parser.AddParsedSubObject(Me.__BuildControlRequiredFieldValidator1())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __parser.AddParsedSubObject(Me.__BuildControlValidationSummary1())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "     <div id=""popupFooter"" class=""popupFooter"">" & vbCrLf & "        "))
            __parser.AddParsedSubObject(Me.__BuildControlSubmitButton())
            __parser.AddParsedSubObject(New LiteralControl(vbTab & vbCrLf & "        "))
            __parser.AddParsedSubObject(Me.__BuildControlCancelButton())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div> " & vbCrLf & "    "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSaveChangesButton() As LinkButton
            Dim __ctrl As LinkButton
            __ctrl = New LinkButton()
            Me.SaveChangesButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SaveChangesButton"
            ' Empty text plus display: none keep this link invisible, but it still renders inside
            ' the form as a postback link.
            __ctrl.Text = ""
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim __ctrl As HtmlForm
            __ctrl = New HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim scriptManager As Global.Telerik.Web.UI.RadScriptManager
            Dim ajaxManager As Global.Telerik.Web.UI.RadAjaxManager
            Dim panel As Global.Telerik.Web.UI.RadAjaxPanel
            Dim saveLink As LinkButton
            ' The script manager is added first, because the Telerik ajax manager and ajax panel
            ' that follow rely on a script manager being on the page; the hidden link comes last.
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            scriptManager = Me.__BuildControlRadScriptManager1()
            __parser.AddParsedSubObject(scriptManager)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ajaxManager = Me.__BuildControlRadAjaxManager1()
            __parser.AddParsedSubObject(ajaxManager)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id=""outerPageContainer"" class=""outerPageContainer"" style=""overflow: auto !important;"">" & vbCrLf & "        "))
            panel = Me.__BuildControlMainPanel()
            __parser.AddParsedSubObject(panel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            saveLink = Me.__BuildControlSaveChangesButton()
            __parser.AddParsedSubObject(saveLink)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As passwords_shared_requestaccesspopup_aspx)
            ' View state for this page is always encrypted, whether or not any control asks for
            ' it.
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
            ' InitializeCulture runs before any control is built, so culture-dependent work during
            ' the build uses the request's culture.
            Me.InitializeCulture()
            Dim headControl As HtmlHead
            Dim formControl As HtmlForm
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The doctype and opening html tag are plain literal text, since only the head and
            ' form need to be server controls.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            headControl = Me.__BuildControlHead1()
            __parser.AddParsedSubObject(headControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            formControl = Me.__BuildControlform1()
            __parser.AddParsedSubObject(formControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before __BuildControlTree, because the builders
            ' create resource-based literals and render delegates that read from it.
            Me.SetStringResourcePointer(passwords_shared_requestaccesspopup_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Attaches the shared dependency list to this instance, so a change to either listed
            ' file invalidates the page.
            Me.AddWrappedFileDependencies(passwords_shared_requestaccesspopup_aspx.__fileDependencies)
            ' Request validation is turned off for this page, so ASP.NET does not reject posted
            ' text, such as the reason, for containing markup-like characters.
            Me.ValidateRequestMode = System.Web.UI.ValidateRequestMode.Disabled
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed hash for this page type, which the page framework uses when checking
            ' view state.
            Return 685181865
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Delegates to the base page, which runs the full life cycle, including
            ' FrameworkInitialize above.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
