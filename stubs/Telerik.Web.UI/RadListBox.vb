' Stand-in for Telerik.Web.UI.RadListBox (commercial, not to be had here), as a plain <select>
' list (multiple-choice with ListBoxSelectionMode.Multiple) showing each item's Text, with its
' ToolTip as the option's title. Option values are item indexes, since items may share a Value
' (search results carry an empty one). The selected options come back from every post, before
' the click handlers run.

Namespace Telerik.Web.UI

    Public Enum ListBoxSelectionMode
        [Single]
        Multiple
    End Enum

    Public Enum RadListBoxSort
        None
        Ascending
    End Enum

    Public Class RadListBoxItem
        Inherits ControlItem

        Public Property ImageUrl As String = ""
        Public Property Selected As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String, ByVal value As String)
            Me.Text = text
            Me.Value = value
        End Sub

        Friend Overrides Function SaveItem() As ArrayList
            Dim State As ArrayList = MyBase.SaveItem()
            State.Add(ImageUrl)
            State.Add(Selected)
            Return State
        End Function

        Friend Overrides Sub LoadItem(ByVal State As ArrayList)
            MyBase.LoadItem(State)
            ImageUrl = CStr(State(4))
            Selected = CBool(State(5))
        End Sub

    End Class

    Public Class RadListBoxItemCollection
        Inherits ControlItemCollection(Of RadListBoxItem)
    End Class

    Public Class RadListBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Property Skin As String
        Public Property SelectionMode As ListBoxSelectionMode
        Public Property Sort As RadListBoxSort
        Public ReadOnly Property Items As New RadListBoxItemCollection

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Select)
        End Sub

        ' The first selected item, or Nothing.
        Public ReadOnly Property SelectedItem As RadListBoxItem
            Get
                For Each Item As RadListBoxItem In Items
                    If Item.Selected Then
                        Return Item
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Public Sub ClearSelection()
            For Each Item As RadListBoxItem In Items
                Item.Selected = False
            Next
        End Sub

        ' Orders the items by Text when Sort is Ascending (a stable sort; None leaves them as they are).
        Public Sub SortItems()
            If Sort = RadListBoxSort.None Then
                Return
            End If

            Dim Sorted As List(Of RadListBoxItem) = Items.OrderBy(Function(Item) Item.Text, StringComparer.CurrentCulture).ToList()
            Items.Clear()
            For Each Item As RadListBoxItem In Sorted
                Items.Add(Item)
            Next
        End Sub

        Protected Overrides Function SaveViewState() As Object
            Return New Pair(MyBase.SaveViewState(), Items.SaveItems())
        End Function

        Protected Overrides Sub LoadViewState(ByVal savedState As Object)
            Dim State As Pair = CType(savedState, Pair)
            MyBase.LoadViewState(State.First)
            Items.LoadItems(CType(State.Second, ArrayList))
        End Sub

        ' A list with nothing selected posts nothing; registering makes LoadPostData run on the
        ' next postback all the same, so that the selection is cleared.
        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            If Page IsNot Nothing Then
                Page.RegisterRequiresPostBack(Me)
            End If
        End Sub

        Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim Posted As String() = postCollection.GetValues(postDataKey)
            Dim Index As Integer

            ClearSelection()
            If Posted IsNot Nothing Then
                For Each Entry As String In Posted
                    If Integer.TryParse(Entry, Index) AndAlso Index >= 0 AndAlso Index < Items.Count Then
                        Items(Index).Selected = True
                    End If
                Next
            End If
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            writer.AddAttribute(HtmlTextWriterAttribute.Size, "10")
            If SelectionMode = ListBoxSelectionMode.Multiple Then
                writer.AddAttribute(HtmlTextWriterAttribute.Multiple, "multiple")
            End If
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            Items.RenderOptions(writer, Function(i) Items(i).Selected)
        End Sub

    End Class

End Namespace
