' Stand-in for Telerik's UI for ASP.NET AJAX controls, which no package registry serves: only the
' members the page uses, built on System.Web's own controls.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI

    Public Enum RadComboBoxFilter
        None
        StartsWith
        Contains
    End Enum

    ' Writes what its render delegate writes.
    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadScriptManager
        Inherits Control

        Public Property AsyncPostBackTimeout As Integer
    End Class

    Public Class RadAjaxManager
        Inherits Control
        Implements IAttributeAccessor

        Public Function GetAttribute(ByVal key As String) As String Implements IAttributeAccessor.GetAttribute
            Return CStr(ViewState(key))
        End Function

        Public Sub SetAttribute(ByVal key As String, ByVal value As String) Implements IAttributeAccessor.SetAttribute
            ViewState(key) = value
        End Sub
    End Class

    ' A div around its children, and the naming container of the controls inside it.
    Public Class RadAjaxPanel
        Inherits Panel
        Implements INamingContainer
    End Class

    ' A single-choice drop-down list; typed text and filtering are the browser control's, not kept here.
    Public Class RadComboBox
        Inherits DropDownList

        Public Property Skin As String
        Public Property MaxHeight As Unit
        Public Property DropDownWidth As Unit
        Public Property NoWrap As Boolean
        Public Property Filter As RadComboBoxFilter
        Public Property AllowCustomText As Boolean
        Public Property MarkFirstMatch As Boolean
    End Class

End Namespace
