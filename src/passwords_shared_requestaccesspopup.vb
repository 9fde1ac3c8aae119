Imports System.Configuration
Imports System.Data
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Npgsql
Imports Telerik.Web.UI

' Code-behind of ~/passwords/shared/requestaccesspopup.aspx, the "Request Password List Access" popup.
Public Class passwords_shared_requestaccesspopup
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' ASP.NET assigns each of these fields the control in the page markup whose ID matches its
    ''' name, and the handlers below reach the form only through them.
    ''' </summary>
    Protected WithEvents litHead As Literal
    Protected WithEvents Head1 As HtmlHead
    Protected WithEvents RadCodeBlock1 As RadCodeBlock
    Protected WithEvents RadScriptManager1 As RadScriptManager
    Protected WithEvents RadAjaxManager1 As RadAjaxManager
    Protected WithEvents Image2 As Image
    Protected WithEvents RadCodeBlock3 As RadCodeBlock
    Protected WithEvents PasswordList As Label
    Protected WithEvents Description1 As Label
    ''' <summary>
    ''' Shadows is needed because Page already has a Title property; this field hides it, so Title
    ''' in this class means the label showing the password's title.
    ''' </summary>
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

    ' Mono's System.Web has no Control.ValidateRequestMode, which the page class sets; web.config's
    ' requestValidationMode 2.0 keeps Mono from validating the page's input, as Disabled asks.
    Public Shadows Property ValidateRequestMode As ValidateRequestMode

    ' ?PasswordListID=N asks for access to the whole list, ?PasswordListID=N&PasswordID=M to one password.
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' On a postback nothing is reloaded, and SubmitButton_Click works from the Session values
        ' stored below on the first GET.
        If IsPostBack Then Return
        ' A non-numeric PasswordListID makes CInt throw, and an ID with no PasswordLists row makes
        ' Rows(0) throw, so the popup only opens for an existing list.
        Dim passwordListID As Integer = CInt(Request.QueryString("PasswordListID"))
        ' PasswordID stays a string, and "0" stands for a request for the whole list; both the
        ' check below and SubmitButton_Click compare against that string.
        Dim passwordID As String = If(Request.QueryString("PasswordID"), "0")
        Dim list As DataRow = Query("SELECT PasswordList, Description, RequestPermission FROM PasswordLists WHERE PasswordListID = @p0", passwordListID).Rows(0)
        ' These Session keys carry the request from this GET to SubmitButton_Click, which reads
        ' RA_PasswordListID, RA_PasswordID, RA_UserID and RA_Permission.
        Session("RA_PasswordListID") = passwordListID
        Session("RA_PasswordID") = passwordID
        Session("RA_Title") = ""
        Session("PasswordList") = list("PasswordList")
        Session("RA_Permission") = list("RequestPermission")
        ' The requester's UserID is looked up by the signed-in name, so a name with no Users row
        ' makes Rows(0) throw.
        Session("RA_UserID") = Query("SELECT UserID FROM Users WHERE UserName = @p0", User.Identity.Name).Rows(0)("UserID")
        ' Label renders Text without encoding, so every database value is HTML-encoded first; a
        ' title such as "Core Router <admin>" shows as text and not as a tag.
        PasswordList.Text = Server.HtmlEncode(list("PasswordList"))
        Description1.Text = Server.HtmlEncode(list("Description"))
        If passwordID <> "0" Then
            Dim password As DataRow = Query("SELECT Title, Description FROM Passwords WHERE PasswordID = @p0", CInt(passwordID)).Rows(0)
            Session("RA_Title") = password("Title")
            Title.Text = Server.HtmlEncode(password("Title"))
            Description2.Text = Server.HtmlEncode(password("Description"))
        End If
        ' The permission asked for is the list's RequestPermission, not something the user picks,
        ' and the same value is stored with the request.
        Permissions.Text = Server.HtmlEncode(list("RequestPermission"))
        UserName.Text = Server.HtmlEncode(User.Identity.Name)
        ' The aliases are quoted because PostgreSQL folds unquoted names to lower case, and the
        ' columns must be named UserID and UserName; ORDER BY lists the administrators
        ' alphabetically, so list 1 gives bob, then carol.
        SendRequestToComboBox.DataSource = Query("SELECT u.UserID AS ""UserID"", u.UserName AS ""UserName"" FROM Users u JOIN PasswordListAdministrators a ON a.UserID = u.UserID WHERE a.PasswordListID = @p0 ORDER BY u.UserName", passwordListID)
        SendRequestToComboBox.DataBind()
    End Sub

    Protected Sub SubmitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SubmitButton.Click
        ' Mono's RequiredFieldValidator doesn't trim the value as .NET's does, so a reason of spaces only fails here.
        If Reason.Text.Trim() = "" Then RequiredFieldValidator1.IsValid = False
        ' Page.IsValid is false when any validator failed, including the one set false just above.
        If Not IsValid Then Return
        Dim passwordID As Object = DBNull.Value
        ' For a whole-list request the PasswordID column gets NULL through DBNull; otherwise the
        ' stored string is converted, so "1" is stored as 1.
        If Session("RA_PasswordID") <> "0" Then passwordID = CInt(Session("RA_PasswordID"))
        ' The values fill @p0 to @p5 in column order, and Reason is stored exactly as typed,
        ' without trimming or encoding.
        Query("INSERT INTO AccessRequests (PasswordListID, PasswordID, RequestedByUserID, SentToUserID, Permission, Reason) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
              Session("RA_PasswordListID"), passwordID, Session("RA_UserID"), CInt(SendRequestToComboBox.SelectedValue), Session("RA_Permission"), Reason.Text)
        ' The popup is told to close only after the insert returned; if the insert throws, this
        ' script is never registered.
        ClientScript.RegisterStartupScript(Me.GetType(), "RequestSaved", "CloseWindow();", True)
    End Sub

    ' Runs sql against the application's database with the values as the parameters @p0, @p1, ...
    Private Shared Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim table As New DataTable()
        ' Each call opens its own connection and disposes it; Fill opens and closes the connection
        ' itself, so no Open call is needed, and for an INSERT it runs the command and leaves the
        ' table empty.
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Passwords").ConnectionString),
              adapter As New NpgsqlDataAdapter(sql, connection)
            For i As Integer = 0 To values.Length - 1
                ' Parameters are named p0, p1 and so on by position to match @p0, @p1 in sql, and
                ' AddWithValue infers each type from the value, so DBNull.Value is sent as NULL.
                adapter.SelectCommand.Parameters.AddWithValue("p" & i, values(i))
            Next
            adapter.Fill(table)
        End Using
        Return table
    End Function

End Class
