Imports System.Net.Http
Imports NUnit.Framework

' Runs against the site that run.sh serves.
<TestFixture>
Public Class RequestAccessPopupTests
    Private Const Site As String = "http://127.0.0.1:8080"
    Private Const Popup As String = Site & "/passwords/shared/requestaccesspopup.aspx"

    <Test>
    Public Sub ServesThePageWithItsMarkupAndResources()
        Using client As New HttpClient()
            Dim html As String = client.GetStringAsync(Popup).Result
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
                Assert.IsTrue(client.GetAsync(Site & resource).Result.IsSuccessStatusCode, resource)
            Next
        End Using
    End Sub
End Class
