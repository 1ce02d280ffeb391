Imports System.Collections.ObjectModel

Namespace Listbar.Control.Listbar

    '-----------------------------------------------------------------------------------
    ' Class: SelectionChangedEventArgs
    '   Carries the button that was just selected.
    '-----------------------------------------------------------------------------------
    Public Class SelectionChangedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set once by the constructor; the only caller shown, SelectItem, passes the item whose
        ''' Selected was just set to True.
        ''' </summary>
        Public ReadOnly Item As ButtonListbarItem

        Public Sub New(ByVal Item As ButtonListbarItem)
            Me.Item = Item
        End Sub
    End Class

    '-----------------------------------------------------------------------------------
    ' Class: ButtonListbarItem
    '   One button of the listbar: its text, its icon from the bar's ImageList and
    '   whether it is the selected one.
    '-----------------------------------------------------------------------------------
    Public Class ButtonListbarItem

        ''' <summary>
        ''' Set by the collection when the item is added and cleared when it is removed or the list
        ''' is cleared. While it is Nothing, Selected only marks this item and Text sets no tooltip.
        ''' </summary>
        Friend Owner As ButtonListbar
        ''' <summary>
        ''' This control is what the bar actually hosts, and Text and IconIndex are stored on it
        ''' rather than in fields.
        ''' </summary>
        Friend ReadOnly Button As New Button
        Private blnSelected As Boolean

        Public Sub New(ByVal Text As String, ByVal IconIndex As Integer)
            Button.TextImageRelation = TextImageRelation.ImageAboveText
            Button.FlatStyle = FlatStyle.Flat
            Button.FlatAppearance.BorderSize = 0
            Me.Text = Text
            Me.IconIndex = IconIndex
            ' A click goes through the Selected setter, so with an owner it deselects the other
            ' buttons and raises SelectionChanged; an item not yet added only marks itself.
            AddHandler Button.Click, Sub() Selected = True
        End Sub

        Public Property Text() As String
            Get
                Return Button.Text
            End Get
            Set(ByVal value As String)
                Button.Text = value
                ' A tooltip is set only when an owner with a ToolTip exists, so a ToolTip assigned
                ' after the buttons were added shows nothing until Text is set again.
                If Owner IsNot Nothing AndAlso Owner.ToolTip IsNot Nothing Then Owner.ToolTip.SetToolTip(Button, value)
            End Set
        End Property

        Public Property IconIndex() As Integer
            Get
                Return Button.ImageIndex
            End Get
            Set(ByVal value As Integer)
                Button.ImageIndex = value
            End Set
        End Property

        ' Selecting a button deselects the others and raises the bar's SelectionChanged.
        Public Property Selected() As Boolean
            Get
                Return blnSelected
            End Get
            Set(ByVal value As Boolean)
                ' Only setting True with an owner goes through SelectItem. Setting False, or True
                ' without an owner, just marks this item and raises nothing, so deselecting is
                ' silent.
                If value AndAlso Owner IsNot Nothing Then
                    Owner.SelectItem(Me)
                Else
                    Mark(value)
                End If
            End Set
        End Property

        ' Shows the button as selected or not, without raising anything
        Friend Sub Mark(ByVal Selected As Boolean)
            blnSelected = Selected
            ' Color.Empty hands the colour back to the button's default, so only the selected
            ' button looks highlighted.
            Button.BackColor = If(Selected, SystemColors.ControlLight, Color.Empty)
        End Sub
    End Class

    '-----------------------------------------------------------------------------------
    ' Class: ButtonListbarItemCollection
    '   The bar's buttons; adding or removing one updates the bar at once.
    '-----------------------------------------------------------------------------------
    Public Class ButtonListbarItemCollection
        Inherits Collection(Of ButtonListbarItem)

        Private ReadOnly Owner As ButtonListbar

        Friend Sub New(ByVal Owner As ButtonListbar)
            Me.Owner = Owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ButtonListbarItem)
            MyBase.InsertItem(index, item)
            ' Owner must be set before Text is reassigned, so the setter runs again with an owner
            ' and now attaches the tooltip.
            item.Owner = Owner
            item.Button.ImageList = Owner.ImageList
            item.Text = item.Text
            Owner.Controls.Add(item.Button)
            ' Every insert lays out all the buttons, so adding n buttons one by one costs n
            ' layouts.
            Owner.LayoutButtons()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            ' The item is read before the base removal, since afterwards the index refers to the
            ' following item.
            Dim item As ButtonListbarItem = Me(index)
            MyBase.RemoveItem(index)
            Owner.Controls.Remove(item.Button)
            item.Owner = Nothing
            ' Buttons after the removed one each move up one slot.
            Owner.LayoutButtons()
        End Sub

        ''' <summary>
        ''' No layout follows, since no buttons remain. The items keep their selected flag.
        ''' </summary>
        Protected Overrides Sub ClearItems()
            For Each item As ButtonListbarItem In Me
                Owner.Controls.Remove(item.Button)
                item.Owner = Nothing
            Next
            MyBase.ClearItems()
        End Sub
    End Class

    '-----------------------------------------------------------------------------------
    ' Class: ButtonListbar
    '   A vertical column of icon buttons, ButtonWidth wide, that scrolls when they
    '   don't fit. One button at a time is selected.
    '-----------------------------------------------------------------------------------
    Public Class ButtonListbar
        Inherits Panel

        Public Event SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

        ''' <summary>
        ''' Built with Me in the constructor so that InsertItem can reach this bar's Controls,
        ''' ImageList and layout.
        ''' </summary>
        Private ReadOnly colItems As ButtonListbarItemCollection
        ''' <summary>
        ''' Width in pixels given to every button. Setting it lays the buttons out again.
        ''' </summary>
        Private intButtonWidth As Integer = 96
        Private imlImages As ImageList

        Public Sub New()
            colItems = New ButtonListbarItemCollection(Me)
        End Sub

        Public Property ToolTip() As ToolTip

        Public ReadOnly Property Items() As ButtonListbarItemCollection
            Get
                Return colItems
            End Get
        End Property

        Public Property ButtonWidth() As Integer
            Get
                Return intButtonWidth
            End Get
            Set(ByVal value As Integer)
                intButtonWidth = value
                LayoutButtons()
            End Set
        End Property

        Public Property ImageList() As ImageList
            Get
                Return imlImages
            End Get
            Set(ByVal value As ImageList)
                ' Buttons already added get the new list here; buttons added later get it in
                ' InsertItem.
                imlImages = value
                For Each item As ButtonListbarItem In colItems
                    item.Button.ImageList = value
                Next
                LayoutButtons()
            End Set
        End Property

        ''' <summary>
        ''' Returns the first item marked selected, or Nothing when none is marked or the list is
        ''' empty.
        ''' </summary>
        Public ReadOnly Property SelectedItem() As ButtonListbarItem
            Get
                For Each item As ButtonListbarItem In colItems
                    If item.Selected Then Return item
                Next
                Return Nothing
            End Get
        End Property

        Friend Sub SelectItem(ByVal Item As ButtonListbarItem)
            For Each other As ButtonListbarItem In colItems
                ' Each item is marked, so only the given one stays selected. The event fires even
                ' if it was already selected, and an item not in the list leaves every button
                ' deselected.
                other.Mark(other Is Item)
            Next
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(Item))
        End Sub

        ' Each button is as tall as its icon plus a line of text.
        Friend Sub LayoutButtons()
            ' Example: with 32-pixel icons and a 13-pixel font, 32 + 26 + 8 = 66. Without an
            ' ImageList, only the text and padding count.
            Dim height As Integer = If(imlImages Is Nothing, 0, imlImages.ImageSize.Height) + Font.Height * 2 + 8
            For i As Integer = 0 To colItems.Count - 1
                ' AutoScrollPosition.Y is zero or negative once scrolled, so adding it keeps the
                ' column scrolled. Example: scrolled by 50 with height 66, button 2 starts at -50
                ' + 132 = 82.
                colItems(i).Button.SetBounds(0, AutoScrollPosition.Y + i * height, intButtonWidth, height)
            Next
        End Sub
    End Class

End Namespace
