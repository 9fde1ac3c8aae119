Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Npgsql

' Runs against the site and the sample data that run.sh serves, signed in as alice (UserID 1).
' List 1, "Network Devices", is administered by bob (2) and carol (3); list 2 by dave (4).
<TestFixture>
Public Class RequestAccessPopupTests
    ''' <summary>
    ''' Base address of the running site; the popup and its static resources are requested under it.
    ''' </summary>
    Private Const Site As String = "http://127.0.0.1:8080"
    Private Const Popup As String = Site & "/passwords/shared/requestaccesspopup.aspx"
    ''' <summary>
    ''' The tests read the database directly to check what a submit stored.
    ''' </summary>
    Private Const Database As String = "Host=127.0.0.1;Port=55432;Database=passwords;Username=postgres"

    Private Shared Function SignedIn() As HttpClient
        ' The cookie container keeps the session cookie between the GET and the POST, so the
        ' Session values Page_Load stored are there when the postback is handled.
        Dim client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        ' Basic credentials for alice go with every request, and RemoteUserModule turns the name
        ' the server passes on into the page's User.
        client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.ASCII.GetBytes("alice:password")))
        Return client
    End Function

    ' Opens the popup at url, then posts its form back as a browser does when eventTarget's link is clicked.
    Private Shared Function PostBack(ByVal client As HttpClient, ByVal url As String, ByVal eventTarget As String, ByVal reason As String, ByVal sendTo As String) As String
        Dim fields As New Dictionary(Of String, String)
        ' Copies every hidden input of the freshly served form, such as view state, so the
        ' postback is accepted; the pattern only matches inputs written with name, id and value in
        ' that order.
        For Each hidden As Match In Regex.Matches(client.GetStringAsync(url).Result, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            ' Hidden values come back HTML-encoded in the attribute, so they are decoded before
            ' being posted again.
            fields(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        ' __EVENTTARGET names the LinkButton whose click the page should raise, as the browser's
        ' postback script would set it.
        fields("__EVENTTARGET") = eventTarget
        ' Field names carry the MainPanel$ prefix because RadAjaxPanel is a naming container for
        ' the controls inside it.
        fields("MainPanel$Reason") = reason
        ' sendTo is an option value, which is a UserID from the administrators query.
        fields("MainPanel$SendRequestToComboBox") = sendTo
        Dim response = client.PostAsync(url, New FormUrlEncodedContent(fields)).Result
        Assert.IsTrue(response.IsSuccessStatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(Database), command As New NpgsqlCommand(sql, connection)
            connection.Open()
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' comes back.
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Shared Function RequestCount() As Long
        ' PostgreSQL's count(*) is a bigint, so it arrives as a 64-bit value and fits a Long.
        Return CLng(Scalar("SELECT count(*) FROM AccessRequests"))
    End Function

    <Test>
    Public Sub WholeListPopupIsServedWithItsMarkupTheListAndOnlyItsAdministrators()
        Using client = SignedIn()
            Dim html As String = client.GetStringAsync(Popup & "?PasswordListID=1").Result
            StringAssert.Contains("Request Password List Access", html)
            StringAssert.Contains("name=""MainPanel$Reason""", html)
            StringAssert.Contains("name=""MainPanel$SendRequestToComboBox""", html)
            StringAssert.Contains(">Submit</a>", html)
            StringAssert.Contains("onclick=""Cancel_Clicked();""", html)
            StringAssert.Contains("document.getElementById('MainPanel_Reason').focus();", html)
            For Each label In {"Password List", "Title", "Permissions", "Requested By", "Reason", "Send Request To"}
                StringAssert.Contains("<strong>" & label & ":</strong>", html)
            Next
            For Each resource In {"/App_Themes/stylesheet-8000.css", "/App_JScript/jquery-1.9.1.min.js", "/App_JScript/cs_library-8000.min.js", "/images/black-request-access-16.png"}
                ' Each stylesheet, script and image the popup refers to must be served as well,
                ' and the resource path is the failure message.
                Assert.IsTrue(client.GetAsync(Site & resource).Result.IsSuccessStatusCode, resource)
            Next
            StringAssert.Contains("To request access to the Password List <strong>'Network Devices'</strong>", html)
            StringAssert.Contains("<span id=""MainPanel_PasswordList"">Network Devices</span>&nbsp;<span id=""MainPanel_Description1"">Routers, switches and firewalls</span>", html)
            StringAssert.Contains("<span id=""MainPanel_Permissions"">View</span>", html)
            StringAssert.Contains("<span id=""MainPanel_UserName"">alice</span>", html)
            ' Reduces each option to "value=text", so the assertion below checks both the users
            ' and their order.
            Dim options = Regex.Matches(html, "<option[^>]*value=""(\d+)"">([^<]*)</option>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value & "=" & m.Groups(2).Value)
            ' Only list 1's administrators appear, in name order; dave, who administers list 2,
            ' must not.
            CollectionAssert.AreEqual({"2=bob", "3=carol"}, options)
        End Using
    End Sub

    <Test>
    Public Sub SinglePasswordPopupShowsItsTitleEncoded()
        Using client = SignedIn()
            Dim html As String = client.GetStringAsync(Popup & "?PasswordListID=1&PasswordID=1").Result
            ' Password 1's title contains angle brackets, so both places it appears must show it
            ' encoded.
            StringAssert.Contains("To request access to the Password <strong>'Core Router &lt;admin&gt;' (Network Devices)</strong>", html)
            StringAssert.Contains("<span id=""MainPanel_Title"">Core Router &lt;admin&gt;</span>", html)
            ' No raw tag anywhere shows that the title is never written unencoded.
            StringAssert.DoesNotContain("<admin>", html)
        End Using
    End Sub

    <Test>
    Public Sub SubmitStoresTheRequestAsTypedForTheChosenAdministrator()
        ' The GUID makes the reason unique, so the row can be found by it; the brackets and line
        ' break check that it is stored exactly as typed.
        Dim reason As String = "Router upgrade <tonight>" & vbCrLf & "ticket " & Guid.NewGuid().ToString()
        Using client = SignedIn()
            Dim url As String = Popup & "?PasswordListID=1&PasswordID=1"
            Dim html As String = PostBack(client, url, "MainPanel$SubmitButton", reason, "3")
            ' The CloseWindow startup script inside the CDATA block appears only when the request
            ' was stored.
            StringAssert.IsMatch("CDATA\[\s*CloseWindow\(\);", html)
        End Using
        ' Expected: list 1, password 1, requested by alice (1), sent to carol (3), with list 1's
        ' View permission.
        Assert.AreEqual("1|1|1|3|View", Scalar("SELECT concat_ws('|', PasswordListID, PasswordID, RequestedByUserID, SentToUserID, Permission) FROM AccessRequests WHERE Reason = @p0", reason))
    End Sub

    <Test>
    Public Sub EmptyOrBlankReasonIsRefused()
        Using client = SignedIn()
            Dim url As String = Popup & "?PasswordListID=2"
            Dim before As Long = RequestCount()
            ' An empty reason fails the required field, and the spaces-only one fails the trim
            ' check in SubmitButton_Click.
            For Each reason In {"", "   "}
                Dim html As String = PostBack(client, url, "MainPanel$SubmitButton", reason, "4")
                StringAssert.DoesNotMatch("CDATA\[\s*CloseWindow\(\);", html)
            Next
            ' Neither attempt may add a row.
            Assert.AreEqual(before, RequestCount())
        End Using
    End Sub

    <Test>
    Public Sub CancelStoresNothing()
        Using client = SignedIn()
            Dim url As String = Popup & "?PasswordListID=2"
            Dim before As Long = RequestCount()
            ' A Cancel postback with a filled-in form must still add no request.
            PostBack(client, url, "MainPanel$CancelButton", "changed my mind", "4")
            Assert.AreEqual(before, RequestCount())
        End Using
    End Sub
End Class
