' Stand-in for Telerik.Web.UI.RadMultiPage and RadPageView (commercial, not to be had here), as
' plain <div>s. The multi-page renders only its selected page view (and the text between them).
' Neither is a naming container, so the controls inside keep their IDs as client IDs.

Namespace Telerik.Web.UI

    Public Class RadPageView
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

    End Class

    Public Class RadMultiPage
        Inherits WebControl

        Public Property SelectedIndex As Integer

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            Dim PageIndex As Integer = 0

            For Each Child As Control In Controls
                If TypeOf Child Is RadPageView Then
                    If PageIndex = SelectedIndex Then
                        Child.RenderControl(writer)
                    End If
                    PageIndex += 1
                Else
                    Child.RenderControl(writer)
                End If
            Next
        End Sub

    End Class

End Namespace
