' Stand-in for Telerik.Web.UI.ControlItem (commercial, not to be had here) and for the item
' collections of RadComboBox and RadListBox. An item is a WebControl, for the Attributes and
' ToolTip that the page gives it. Items are not child controls: the combo or list box that holds
' them writes every item into its own view state (SaveItems) and builds them again on postback
' (LoadItems), so Text, Value, ToolTip and Attributes survive.

Namespace Telerik.Web.UI

    Public Class ControlItem
        Inherits WebControl

        Private ItemText As String = ""
        Private ItemValue As String = ""

        ' The collection the item is in, so that adding it to another one can take it out of this one.
        Friend Owner As IList

        Public Property Text As String
            Get
                Return ItemText
            End Get
            Set(ByVal value As String)
                ItemText = If(value, "")
            End Set
        End Property

        Public Property Value As String
            Get
                Return ItemValue
            End Get
            Set(ByVal value As String)
                ItemValue = If(value, "")
            End Set
        End Property

        ' Text, Value, ToolTip and the attributes as name/value pairs, all plain strings.
        Friend Overridable Function SaveItem() As ArrayList
            Dim State As New ArrayList
            Dim AttributeState As New ArrayList

            For Each Key As String In Attributes.Keys
                AttributeState.Add(Key)
                AttributeState.Add(Attributes(Key))
            Next

            State.Add(Text)
            State.Add(Value)
            State.Add(ToolTip)
            State.Add(AttributeState)
            Return State
        End Function

        Friend Overridable Sub LoadItem(ByVal State As ArrayList)
            Dim AttributeState As ArrayList = CType(State(3), ArrayList)

            Text = CStr(State(0))
            Value = CStr(State(1))
            ToolTip = CStr(State(2))
            For i As Integer = 0 To AttributeState.Count - 1 Step 2
                Attributes(CStr(AttributeState(i))) = CStr(AttributeState(i + 1))
            Next
        End Sub

    End Class

    ' The items of one combo or list box. An item is in one collection at a time: adding it here
    ' takes it out of the one it was in, so items move between lists.
    Public Class ControlItemCollection(Of T As {ControlItem, New})
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            If item.Owner Is Me Then
                Dim OldIndex As Integer = IndexOf(item)
                MyBase.RemoveItem(OldIndex)
                If OldIndex < index Then index -= 1
            ElseIf item.Owner IsNot Nothing Then
                item.Owner.Remove(item)
            End If

            MyBase.InsertItem(index, item)
            item.Owner = Me
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each Item As T In Me
                Item.Owner = Nothing
            Next
            MyBase.ClearItems()
        End Sub

        Friend Function SaveItems() As ArrayList
            Dim State As New ArrayList
            For Each Item As T In Me
                State.Add(Item.SaveItem())
            Next
            Return State
        End Function

        ' Writes the items as <option>s, each on one line so that no indentation gets into its text.
        ' The option values are the items' indexes; an item's ToolTip is the option's title.
        Friend Sub RenderOptions(ByVal writer As HtmlTextWriter, ByVal IsSelected As Func(Of Integer, Boolean))
            For i As Integer = 0 To Count - 1
                writer.WriteBeginTag("option")
                writer.WriteAttribute("value", i.ToString())
                If Me(i).ToolTip <> "" Then
                    writer.WriteAttribute("title", Me(i).ToolTip, True)
                End If
                If IsSelected(i) Then
                    writer.WriteAttribute("selected", "selected")
                End If
                writer.Write(HtmlTextWriter.TagRightChar)
                writer.WriteEncodedText(Me(i).Text)
                writer.WriteEndTag("option")
                writer.WriteLine()
            Next
        End Sub

        Friend Sub LoadItems(ByVal State As ArrayList)
            Clear()
            For Each ItemState As ArrayList In State
                Dim Item As New T
                Item.LoadItem(ItemState)
                Add(Item)
            Next
        End Sub

    End Class

End Namespace
