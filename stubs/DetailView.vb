''' <summary>
''' Stand-in for Resco.Controls.DetailView, the commercial form control of the handheld, written
''' from the calls in src/ alone: items stacked on pages, one page button per ItemPageBreak.
''' </summary>
Namespace Resco.Controls

    ''' <summary>
    ''' ItemCollection hands each added item to Adopt, which sets its Owner: an ItemPageBreak adds a
    ''' page button whose Tag is its page index, and any other item puts its label and editor in the
    ''' scrolling panel. An item's page is the count of breaks before it, and Arrange shows only the
    ''' current page, stacked from the panel's scroll offset. Editors report text changes and focus
    ''' through Owner as ItemChanged and ItemGotFocus. A page button or CurrentPageIndex raises
    ''' cancellable PageChanging, then focuses the page's first enabled tab stop unless the selected
    ''' item is there; SetFocus switches pages without the event.
    ''' </summary>
    Public Enum RescoItemStyle
        Normal
        Caption
    End Enum

    Public Enum ItemBorder
        None
    End Enum

    Public Enum RescoComboBoxStyle
        DropDownList
    End Enum

    Public Enum RescoPageStyle
        Paging
    End Enum

    Public Class ItemEventArgs
        Inherits EventArgs
        Private ReadOnly myItem As Item

        Sub New(ByVal Item As Item)
            Me.myItem = Item
        End Sub

        ReadOnly Property Item() As Item
            Get
                Return Me.myItem
            End Get
        End Property

        ReadOnly Property Name() As String
            Get
                Return Me.myItem.Name
            End Get
        End Property
    End Class

    Public Class PageChangeEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly OldPageIndex As Integer
        Public ReadOnly NewPageIndex As Integer

        Sub New(ByVal OldPageIndex As Integer, ByVal NewPageIndex As Integer)
            Me.OldPageIndex = OldPageIndex
            Me.NewPageIndex = NewPageIndex
        End Sub
    End Class

    Public Class Page
        Public ReadOnly IsCurrent As Boolean

        Sub New(ByVal IsCurrent As Boolean)
            Me.IsCurrent = IsCurrent
        End Sub
    End Class

    ''' <summary>
    ''' One field of a DetailView: its label and its editor, a caption for the plain Item.
    ''' </summary>
    Public Class Item
        Friend Owner As DetailView
        Friend ReadOnly LabelBox As New Label
        Friend ReadOnly Editor As Control
        Private boolEnabled As Boolean = True
        Public Property Name As String = ""
        Public Property Style As RescoItemStyle
        Public Property ItemBorder As ItemBorder
        Public Property Height As Integer = 16
        Public Property LabelHeight As Integer = 16
        Public Property TextBackColor As Color

        Sub New()
            Me.New(New Label)
        End Sub

        Protected Sub New(ByVal Editor As Control)
            Me.Editor = Editor
            AddHandler Editor.TextChanged, Sub() If Owner IsNot Nothing Then Owner.OnItemChanged(Me)
            AddHandler Editor.Enter, Sub() If Owner IsNot Nothing Then Owner.OnItemGotFocus(Me)
        End Sub

        Property Enabled() As Boolean
            Get
                Return boolEnabled
            End Get
            Set(ByVal Value As Boolean)
                boolEnabled = Value
                If Owner IsNot Nothing Then Arrange()
            End Set
        End Property

        Property Label() As String
            Get
                Return LabelBox.Text
            End Get
            Set(ByVal Value As String)
                LabelBox.Text = Value
            End Set
        End Property

        Property LabelFont() As Font
            Get
                Return LabelBox.Font
            End Get
            Set(ByVal Value As Font)
                LabelBox.Font = Value
            End Set
        End Property

        Property LabelForeColor() As Color
            Get
                Return LabelBox.ForeColor
            End Get
            Set(ByVal Value As Color)
                LabelBox.ForeColor = Value
            End Set
        End Property

        Property LabelBackColor() As Color
            Get
                Return LabelBox.BackColor
            End Get
            Set(ByVal Value As Color)
                LabelBox.BackColor = Value
            End Set
        End Property

        Property LabelAlignment() As HorizontalAlignment
            Get
                Return If(LabelBox.TextAlign = ContentAlignment.TopCenter, HorizontalAlignment.Center, HorizontalAlignment.Left)
            End Get
            Set(ByVal Value As HorizontalAlignment)
                LabelBox.TextAlign = If(Value = HorizontalAlignment.Center, ContentAlignment.TopCenter, ContentAlignment.TopLeft)
            End Set
        End Property

        Property TextFont() As Font
            Get
                Return Editor.Font
            End Get
            Set(ByVal Value As Font)
                Editor.Font = Value
            End Set
        End Property

        Property TextForeColor() As Color
            Get
                Return Editor.ForeColor
            End Get
            Set(ByVal Value As Color)
                Editor.ForeColor = Value
            End Set
        End Property

        Property Text() As String
            Get
                Return Editor.Text
            End Get
            Set(ByVal Value As String)
                Editor.Text = Value
            End Set
        End Property

        Overridable ReadOnly Property Value() As Object
            Get
                Return Me.Text
            End Get
        End Property

        ''' <summary>
        ''' Shows the item's page without raising PageChanging, then focuses the editor.
        ''' </summary>
        Public Sub SetFocus()
            If Owner IsNot Nothing Then Owner.FocusItem(Me)
        End Sub

        ''' <summary>
        ''' Brings the editor in line with the item's settings before it is laid out.
        ''' </summary>
        Friend Overridable Sub Arrange()
            Editor.Enabled = Enabled
            Editor.BackColor = If(TextBackColor.IsEmpty, Owner.BackColor, TextBackColor)
        End Sub
    End Class

    ''' <summary>
    ''' A text box; a caption when disabled or of Style Caption.
    ''' </summary>
    Public Class ItemTextBox
        Inherits Item

        Sub New()
            MyBase.New(New TextBox)
        End Sub

        Private ReadOnly Property Box() As TextBox
            Get
                Return CType(Editor, TextBox)
            End Get
        End Property

        Property PasswordChar() As Char
            Get
                Return Box.PasswordChar
            End Get
            Set(ByVal Value As Char)
                Box.PasswordChar = Value
            End Set
        End Property

        Property MaxLength() As Integer
            Get
                Return Box.MaxLength
            End Get
            Set(ByVal Value As Integer)
                Box.MaxLength = Value
            End Set
        End Property

        Property MultiLine() As Boolean
            Get
                Return Box.Multiline
            End Get
            Set(ByVal Value As Boolean)
                Box.Multiline = Value
                Box.AcceptsReturn = Value
            End Set
        End Property

        Property WordWrap() As Boolean
            Get
                Return Box.WordWrap
            End Get
            Set(ByVal Value As Boolean)
                Box.WordWrap = Value
            End Set
        End Property

        Property ScrollBars() As ScrollBars
            Get
                Return Box.ScrollBars
            End Get
            Set(ByVal Value As ScrollBars)
                Box.ScrollBars = Value
            End Set
        End Property

        Friend Overrides Sub Arrange()
            Dim boolCaption As Boolean = Not Enabled Or Style = RescoItemStyle.Caption
            Box.ReadOnly = boolCaption
            Box.TabStop = Not boolCaption
            Box.BorderStyle = If(boolCaption, BorderStyle.None, BorderStyle.Fixed3D)
            Box.BackColor = If(boolCaption, If(TextBackColor.IsEmpty, Owner.BackColor, TextBackColor), SystemColors.Window)
        End Sub
    End Class

    ''' <summary>
    ''' A drop-down list over added entries or the rows of a DataTable or DataView.
    ''' </summary>
    Public Class ItemComboBox
        Inherits Item
        Private ReadOnly arrlEntries As New ArrayList
        Private objSource As Object
        Public Property DropDownStyle As RescoComboBoxStyle
        Public Property StringData As String()
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""

        Sub New()
            MyBase.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        End Sub

        Private ReadOnly Property Box() As ComboBox
            Get
                Return CType(Editor, ComboBox)
            End Get
        End Property

        Public Sub Clear()
            arrlEntries.Clear()
            Box.Items.Clear()
            objSource = Nothing
        End Sub

        Public Sub Add(ByVal Entry As Object)
            arrlEntries.Add(Entry)
            Box.Items.Add(Convert.ToString(MemberOf(Entry, DisplayMember)))
        End Sub

        Property DataSource() As Object
            Get
                Return objSource
            End Get
            Set(ByVal Value As Object)
                Clear()
                objSource = Value
                Dim dview As DataView = If(TypeOf Value Is DataTable, CType(Value, DataTable).DefaultView, CType(Value, DataView))
                For Each drv As DataRowView In dview
                    Add(drv)
                Next
            End Set
        End Property

        ''' <summary>
        ''' An index with no entry selects nothing.
        ''' </summary>
        Property SelectedIndex() As Integer
            Get
                Return Box.SelectedIndex
            End Get
            Set(ByVal Value As Integer)
                Box.SelectedIndex = If(Value >= 0 And Value < Box.Items.Count, Value, -1)
            End Set
        End Property

        ''' <summary>
        ''' Setting it selects the entry equal to it, or the one whose ValueMember value equals it.
        ''' </summary>
        Property SelectedItem() As Object
            Get
                Return If(SelectedIndex < 0, Nothing, arrlEntries(SelectedIndex))
            End Get
            Set(ByVal Value As Object)
                For intIndex As Integer = 0 To arrlEntries.Count - 1
                    If Equals(arrlEntries(intIndex), Value) Or Equals(MemberOf(arrlEntries(intIndex), ValueMember), Value) Then
                        SelectedIndex = intIndex
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property

        Overrides ReadOnly Property Value() As Object
            Get
                Return If(SelectedIndex < 0, "", MemberOf(SelectedItem, ValueMember))
            End Get
        End Property

        Private Shared Function MemberOf(ByVal Entry As Object, ByVal Member As String) As Object
            Dim prop As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(Entry).Find(Member, True)
            Return If(prop Is Nothing, Entry, prop.GetValue(Entry))
        End Function
    End Class

    ''' <summary>
    ''' A link; a click raises the view's ItemClick.
    ''' </summary>
    Public Class ItemLink
        Inherits Item

        Sub New()
            MyBase.New(New LinkLabel)
            AddHandler CType(Editor, LinkLabel).LinkClicked, Sub() Owner.OnItemClick(Me)
            AddHandler Editor.ForeColorChanged, Sub() CType(Editor, LinkLabel).LinkColor = Editor.ForeColor
        End Sub
    End Class

    ''' <summary>
    ''' Closes a page; its Text names the page's button.
    ''' </summary>
    Public Class ItemPageBreak
        Inherits Item
    End Class

    Public Class ItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of Item)
        Private ReadOnly Owner As DetailView

        Friend Sub New(ByVal Owner As DetailView)
            Me.Owner = Owner
        End Sub

        ''' <summary>
        ''' The item with that Name, or Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As Item
            Get
                Return Me.FirstOrDefault(Function(itm) itm.Name = Name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal Index As Integer, ByVal NewItem As Item)
            MyBase.InsertItem(Index, NewItem)
            Owner.Adopt(NewItem)
        End Sub
    End Class

    Public Class DetailView
        Inherits Control
        Private ReadOnly pnlItems As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        Private ReadOnly pnlPages As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 26, .Visible = False}
        Private intPage As Integer
        Private itmSelected As Item
        Public ReadOnly Items As ItemCollection
        Public Property LabelWidth As Integer = 80
        Public Property SeparatorWidth As Integer
        Public Property PagingStyle As RescoPageStyle
        Public Property Border As Boolean

        Public Event PageChanging(ByVal sender As Object, ByVal e As PageChangeEventArgs)
        Public Event ItemChanged(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public Event ItemGotFocus(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public Event ItemClick(ByVal sender As Object, ByVal e As ItemEventArgs)

        Sub New()
            Items = New ItemCollection(Me)
            SetStyle(ControlStyles.Selectable, True)
            Controls.Add(pnlItems)
            Controls.Add(pnlPages)
        End Sub

        Friend Sub Adopt(ByVal NewItem As Item)
            NewItem.Owner = Me
            If TypeOf NewItem Is ItemPageBreak Then
                Dim cmdPage As New Button With {.Text = NewItem.Text, .Tag = pnlPages.Controls.Count, .AutoSize = True}
                AddHandler cmdPage.Click, Sub() CurrentPageIndex = CInt(cmdPage.Tag)
                pnlPages.Controls.Add(cmdPage)
                pnlPages.Visible = True
            Else
                pnlItems.Controls.Add(NewItem.LabelBox)
                pnlItems.Controls.Add(NewItem.Editor)
                AddHandler NewItem.Editor.KeyPress, Sub(sender, e) OnKeyPress(e)
            End If
            Arrange()
        End Sub

        ''' <summary>
        ''' Each ItemPageBreak closes a page; items after the last one form a page of their own.
        ''' </summary>
        Private Function PageOf(ByVal Target As Item) As Integer
            Dim intPageOf As Integer = 0
            For Each itm As Item In Items
                If itm Is Target Then Exit For
                If TypeOf itm Is ItemPageBreak Then intPageOf += 1
            Next
            Return intPageOf
        End Function

        ReadOnly Property Pages() As Page()
            Get
                Dim intCount As Integer = Math.Max(1, Items.OfType(Of ItemPageBreak)().Count() + If(Items.Count > 0 AndAlso TypeOf Items(Items.Count - 1) Is ItemPageBreak, 0, 1))
                Return Enumerable.Range(0, intCount).Select(Function(i) New Page(i = intPage)).ToArray()
            End Get
        End Property

        ''' <summary>
        ''' Setting it raises PageChanging first, and the page stays when that is cancelled.
        ''' </summary>
        Property CurrentPageIndex() As Integer
            Get
                Return intPage
            End Get
            Set(ByVal Value As Integer)
                Dim e As New PageChangeEventArgs(intPage, Value)
                RaiseEvent PageChanging(Me, e)
                If e.Cancel Then Return
                intPage = Value
                Arrange()
                If itmSelected Is Nothing OrElse PageOf(itmSelected) <> intPage Then
                    Dim itmFirst As Item = Items.FirstOrDefault(Function(itm) PageOf(itm) = intPage And itm.Editor.TabStop And itm.Enabled And Not TypeOf itm Is ItemPageBreak)
                    If itmFirst Is Nothing Then
                        itmSelected = Nothing
                        Focus()
                    Else
                        itmFirst.SetFocus()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' The item whose editor has the focus.
        ''' </summary>
        ReadOnly Property SelectedItem() As Item
            Get
                Return itmSelected
            End Get
        End Property

        Friend Sub FocusItem(ByVal Target As Item)
            Dim intTargetPage As Integer = PageOf(Target)
            If intTargetPage <> intPage Then
                intPage = intTargetPage
                Arrange()
            End If
            itmSelected = Target
            If Not Target.Editor.Focus() Then Target.Editor.Select()
            EnsureVisible(Target, False)
        End Sub

        Public Sub EnsureVisible(ByVal Target As Item, ByVal Top As Boolean)
            pnlItems.ScrollControlIntoView(Target.Editor)
        End Sub

        Friend Sub OnItemChanged(ByVal Source As Item)
            RaiseEvent ItemChanged(Me, New ItemEventArgs(Source))
        End Sub

        Friend Sub OnItemGotFocus(ByVal Source As Item)
            itmSelected = Source
            RaiseEvent ItemGotFocus(Me, New ItemEventArgs(Source))
        End Sub

        Friend Sub OnItemClick(ByVal Source As Item)
            RaiseEvent ItemClick(Me, New ItemEventArgs(Source))
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Arrange()
        End Sub

        ''' <summary>
        ''' Stacks the items of the current page: a Caption item puts its label above its editor,
        ''' any other puts it at the left, LabelWidth wide.
        ''' </summary>
        Private Sub Arrange()
            Dim intTop As Integer = pnlItems.AutoScrollPosition.Y
            Dim intWidth As Integer = pnlItems.Width - SystemInformation.VerticalScrollBarWidth
            Dim intItemPage As Integer = 0
            For Each itm As Item In Items
                Dim boolShown As Boolean = intItemPage = intPage And Not TypeOf itm Is ItemPageBreak
                If TypeOf itm Is ItemPageBreak Then intItemPage += 1
                itm.LabelBox.Visible = boolShown
                itm.Editor.Visible = boolShown
                If boolShown Then
                    itm.Arrange()
                    Dim intLabelHeight As Integer = If(itm.Label = "", itm.LabelHeight, Math.Max(itm.LabelHeight, itm.LabelBox.PreferredHeight))
                    If itm.Style = RescoItemStyle.Caption Then
                        itm.LabelBox.SetBounds(0, intTop, intWidth, intLabelHeight)
                        intTop += intLabelHeight
                        itm.Editor.SetBounds(0, intTop, intWidth, itm.Height)
                        intTop += Math.Max(itm.Height, itm.Editor.Height)
                    Else
                        itm.Editor.SetBounds(LabelWidth, intTop, intWidth - LabelWidth, itm.Height)
                        itm.LabelBox.SetBounds(0, intTop, LabelWidth, Math.Max(itm.Editor.Height, intLabelHeight))
                        intTop += Math.Max(itm.Editor.Height, intLabelHeight)
                    End If
                End If
            Next
        End Sub
    End Class

End Namespace
