' Stand-in for Telerik.Web.UI.RadTabStrip (commercial, not to be had here), as a <div> showing
' the Text of each tab, the selected one in bold. With full postbacks and no client script the
' tabs do not switch the RadMultiPage: its own SelectedIndex says which page view shows.

Namespace Telerik.Web.UI

    Public Enum TabStripOrientation
        HorizontalTop
    End Enum

    Public Class RadTab
        Inherits ControlItem
    End Class

    Public Class RadTabCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadTab)
    End Class

    Public Class RadTabStrip
        Inherits WebControl

        Public Property Orientation As TabStripOrientation
        Public Property SelectedIndex As Integer
        Public Property MultiPageID As String
        Public Property Skin As String
        Public Property CausesValidation As Boolean = True
        Public ReadOnly Property Tabs As New RadTabCollection

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            For i As Integer = 0 To Tabs.Count - 1
                writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "inline-block")
                writer.AddStyleAttribute(HtmlTextWriterStyle.Padding, "4px 12px")
                If i = SelectedIndex Then
                    writer.AddStyleAttribute(HtmlTextWriterStyle.FontWeight, "bold")
                End If
                writer.RenderBeginTag(HtmlTextWriterTag.Span)
                writer.WriteEncodedText(Tabs(i).Text)
                writer.RenderEndTag()
            Next
        End Sub

    End Class

End Namespace
