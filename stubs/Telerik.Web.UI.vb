' Stand-in for the commercial Telerik.Web.UI controls that the page uses, with only the members it
' calls. It does no partial (AJAX) rendering: every postback is a full postback.
Namespace Telerik.Web.UI

    ''' <summary>The page's script manager: a plain ASP.NET ScriptManager.</summary>
    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ''' <summary>A plain container that renders its children.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

    ''' <summary>Holds the AJAX settings and the attributes set on it; renders nothing.</summary>
    Public Class RadAjaxManager
        Inherits Control
        Implements IAttributeAccessor

        Private ReadOnly attributes As New Dictionary(Of String, String)

        Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

        Public Function GetAttribute(ByVal key As String) As String Implements IAttributeAccessor.GetAttribute
            Dim value As String = Nothing
            attributes.TryGetValue(key, value)
            Return value
        End Function

        Public Sub SetAttribute(ByVal key As String, ByVal value As String) Implements IAttributeAccessor.SetAttribute
            attributes(key) = value
        End Sub
    End Class

    ''' <summary>Names a control whose postback would refresh the updated controls.</summary>
    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
    End Class

End Namespace
