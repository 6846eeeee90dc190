' Stand-in for Telerik.Web.UI.RadComboBox (commercial, not to be had here), as a plain
' single-choice <select>. Option values are item indexes. The choice comes back from the post
' before Page_Load; with AutoPostBack a change posts the form back and raises SelectedIndexChanged.

Namespace Telerik.Web.UI

    Public Class RadComboBoxItem
        Inherits ControlItem
    End Class

    Public Class RadComboBoxItemCollection
        Inherits ControlItemCollection(Of RadComboBoxItem)
    End Class

    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As RadComboBoxSelectedIndexChangedEventArgs)

        Public Property Skin As String
        Public Property AutoPostBack As Boolean
        Public Property CausesValidation As Boolean = True
        Public ReadOnly Property Items As New RadComboBoxItemCollection

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Select)
        End Sub

        ' The chosen index is kept in view state. An index that fits no item (say 0 on an empty
        ' combo box) is kept but not used: then the first item is the chosen one, as the browser
        ' shows it, or none when there are no items.
        Public Property SelectedIndex As Integer
            Get
                Dim Index As Integer = CInt(If(ViewState("SelectedIndex"), -1))
                If Index >= 0 AndAlso Index < Items.Count Then
                    Return Index
                End If
                Return If(Items.Count > 0, 0, -1)
            End Get
            Set(ByVal value As Integer)
                ViewState("SelectedIndex") = value
            End Set
        End Property

        Public ReadOnly Property SelectedItem As RadComboBoxItem
            Get
                If SelectedIndex < 0 Then
                    Return Nothing
                End If
                Return Items(SelectedIndex)
            End Get
        End Property

        Public ReadOnly Property SelectedValue As String
            Get
                If SelectedItem Is Nothing Then
                    Return ""
                End If
                Return SelectedItem.Value
            End Get
        End Property

        Protected Overrides Function SaveViewState() As Object
            Return New Pair(MyBase.SaveViewState(), Items.SaveItems())
        End Function

        Protected Overrides Sub LoadViewState(ByVal savedState As Object)
            Dim State As Pair = CType(savedState, Pair)
            MyBase.LoadViewState(State.First)
            Items.LoadItems(CType(State.Second, ArrayList))
        End Sub

        Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim Index As Integer

            If Not Integer.TryParse(postCollection(postDataKey), Index) OrElse Index < 0 OrElse Index >= Items.Count OrElse Index = SelectedIndex Then
                Return False
            End If
            SelectedIndex = Index
            Return True
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            If CausesValidation Then
                Page.Validate()
            End If
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs)
        End Sub

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If AutoPostBack AndAlso Page IsNot Nothing Then
                writer.AddAttribute(HtmlTextWriterAttribute.Onchange, Page.ClientScript.GetPostBackEventReference(Me, ""))
            End If
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            Items.RenderOptions(writer, Function(i) i = SelectedIndex)
        End Sub

    End Class

End Namespace
