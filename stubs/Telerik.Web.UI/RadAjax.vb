' Stand-in for the AJAX parts of Telerik.Web.UI (commercial, not to be had here): RadAjaxPanel,
' RadAjaxLoadingPanel, RadAjaxManager with its AjaxSettings, RadScriptManager and RadCodeBlock.
' This stand-in does full postbacks and has no client-side library, so the panel is a plain
' <div> (not a naming container: the controls inside keep their IDs as client IDs), the loading
' panel (shown only during AJAX requests) renders nothing, the manager and the script manager
' render nothing and only hold their settings, and the code block renders what the page gives it.

Namespace Telerik.Web.UI

    Public Class RadAjaxPanel
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

    End Class

    Public Class RadAjaxLoadingPanel
        Inherits WebControl

        Public Property Transparency As Integer

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        End Sub

    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
        Public Property LoadingPanelID As String
        Public Property UpdatePanelRenderMode As System.Web.UI.UpdatePanelRenderMode
    End Class

    Public Class AjaxUpdatedControlsCollection
        Inherits System.Collections.ObjectModel.Collection(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New AjaxUpdatedControlsCollection
    End Class

    Public Class AjaxSettingsCollection
        Inherits System.Collections.ObjectModel.Collection(Of AjaxSetting)
    End Class

    Public Class RadAjaxManager
        Inherits WebControl

        Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        End Sub

    End Class

    Public Class RadScriptManager
        Inherits Control

        Public Property AsyncPostBackTimeout As Integer

    End Class

    Public Class RadCodeBlock
        Inherits Control
    End Class

End Namespace
