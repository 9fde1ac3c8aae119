Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI

' Code-behind of ~/passwords/shared/requestaccesspopup.aspx, the "Request Password List Access" popup.
Public Class passwords_shared_requestaccesspopup
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected WithEvents litHead As Literal
    Protected WithEvents Head1 As HtmlHead
    Protected WithEvents RadCodeBlock1 As RadCodeBlock
    Protected WithEvents RadScriptManager1 As RadScriptManager
    Protected WithEvents RadAjaxManager1 As RadAjaxManager
    Protected WithEvents Image2 As Image
    Protected WithEvents RadCodeBlock3 As RadCodeBlock
    Protected WithEvents PasswordList As Label
    Protected WithEvents Description1 As Label
    Protected Shadows WithEvents Title As Label
    Protected WithEvents Description2 As Label
    Protected WithEvents Permissions As Label
    Protected WithEvents UserName As Label
    Protected WithEvents Reason As TextBox
    Protected WithEvents SendRequestToComboBox As RadComboBox
    Protected WithEvents RequiredFieldValidator1 As RequiredFieldValidator
    Protected WithEvents ValidationSummary1 As ValidationSummary
    Protected WithEvents SubmitButton As LinkButton
    Protected WithEvents CancelButton As LinkButton
    Protected WithEvents MainPanel As RadAjaxPanel
    Protected WithEvents SaveChangesButton As LinkButton
    Protected WithEvents form1 As HtmlForm

    ' Mono's System.Web has no Control.ValidateRequestMode, which the page class sets; it never validates a precompiled page's input.
    Public Shadows Property ValidateRequestMode As ValidateRequestMode

End Class
