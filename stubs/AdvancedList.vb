''' <summary>
''' Stand-in for Resco.Controls.AdvancedList, the commercial list control of the handheld, written
''' from the calls in src/ alone: rows painted with row templates, clicks reported per cell.
''' </summary>
Namespace Resco.Controls

    ''' <summary>
    ''' Each Row holds its values and two indices into Templates, and Selected picks which template
    ''' sizes and paints it. Inserting, removing or clearing rows, or selecting an owned row, calls
    ''' Changed. Unless BeginInit is pending, Changed sums the current template heights to size the
    ''' scrollbar and clamp its Value, then repaints. ForEachRow stacks rows from the top, shifted
    ''' up by the scroll Value while the bar shows, and serves both painting and hit testing.
    ''' Painting draws each template cell at its Bounds offset by the row's corner; a click tests
    ''' only the row under the pointer, its cells last to first.
    ''' </summary>
    Public Enum SelectionMode
        MultiSimple
    End Enum

    Public Enum SeparatorType
        Vertical
        Bottom
    End Enum

    Public Class CellSource
        Public Property ColumnIndex As Integer = -1
        Public Property ConstantData As String
    End Class

    Public Class Cell
        Public Property Bounds As Rectangle
        Public Property AutoHeight As Boolean
        Public ReadOnly Property CellSource As New CellSource
        Public Property TextFont As Font
        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color

        Friend Overridable Sub Draw(ByVal g As Graphics, ByVal rect As Rectangle, ByVal DataRow As Row, ByVal DefaultFont As Font)
            If Not BackColor.IsEmpty Then g.FillRectangle(New SolidBrush(BackColor), rect)
        End Sub
    End Class

    ''' <summary>
    ''' Shows the row's column CellSource.ColumnIndex.
    ''' </summary>
    Public Class TextCell
        Inherits Cell

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rect As Rectangle, ByVal DataRow As Row, ByVal DefaultFont As Font)
            MyBase.Draw(g, rect, DataRow, DefaultFont)
            If CellSource.ColumnIndex >= 0 Then g.DrawString(Convert.ToString(DataRow(CellSource.ColumnIndex)), If(TextFont, DefaultFont), New SolidBrush(ForeColor), rect)
        End Sub
    End Class

    Public Class ImageCell
        Inherits Cell
        Public Property ImageList As ImageList
        Public Property ImageIndex As Integer = -1
        Public Property AutoTransparent As Boolean

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rect As Rectangle, ByVal DataRow As Row, ByVal DefaultFont As Font)
            MyBase.Draw(g, rect, DataRow, DefaultFont)
            If ImageList IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < ImageList.Images.Count Then g.DrawImage(ImageList.Images(ImageIndex), rect.X, rect.Y)
        End Sub
    End Class

    ''' <summary>
    ''' A line: the cell's bounds filled with its ForeColor.
    ''' </summary>
    Public Class SeparatorCell
        Inherits Cell
        Public Property SeparatorType As SeparatorType

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rect As Rectangle, ByVal DataRow As Row, ByVal DefaultFont As Font)
            g.FillRectangle(New SolidBrush(ForeColor), rect)
        End Sub
    End Class

    Public Class RowTemplate
        Public Property Name As String
        Public Property Height As Integer = 16
        Public Property BackColor As Color
        Public ReadOnly Property CellTemplates As New List(Of Cell)
    End Class

    ''' <summary>
    ''' A row's values; Selected switches it from its template to its selected template.
    ''' </summary>
    Public Class Row
        Friend Owner As AdvancedList
        Private ReadOnly objarrValues() As Object
        Private ReadOnly intTemplate As Integer
        Private ReadOnly intSelectedTemplate As Integer
        Private boolSelected As Boolean

        Sub New(ByVal Template As Integer, ByVal SelectedTemplate As Integer, ByVal Columns As Integer)
            ReDim objarrValues(Columns - 1)
            intTemplate = Template
            intSelectedTemplate = SelectedTemplate
        End Sub

        Default Property Item(ByVal Column As Integer) As Object
            Get
                Return objarrValues(Column)
            End Get
            Set(ByVal Value As Object)
                objarrValues(Column) = Value
            End Set
        End Property

        ReadOnly Property CurrentTemplateIndex() As Integer
            Get
                Return If(boolSelected, intSelectedTemplate, intTemplate)
            End Get
        End Property

        Property Selected() As Boolean
            Get
                Return boolSelected
            End Get
            Set(ByVal Value As Boolean)
                boolSelected = Value
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Inherits System.Collections.ObjectModel.Collection(Of Row)
        Private ReadOnly Owner As AdvancedList

        Friend Sub New(ByVal Owner As AdvancedList)
            Me.Owner = Owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal Index As Integer, ByVal NewRow As Row)
            NewRow.Owner = Owner
            MyBase.InsertItem(Index, NewRow)
            Owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal Index As Integer)
            MyBase.RemoveItem(Index)
            Owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Changed()
        End Sub
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public ReadOnly DataRow As Row
        Public ReadOnly RowIndex As Integer
        Public ReadOnly CellIndex As Integer

        Sub New(ByVal DataRow As Row, ByVal RowIndex As Integer, ByVal CellIndex As Integer)
            Me.DataRow = DataRow
            Me.RowIndex = RowIndex
            Me.CellIndex = CellIndex
        End Sub
    End Class

    Public Class AdvancedList
        Inherits Control
        Private ReadOnly vsbRows As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False, .SmallChange = 16}
        Private boolInit As Boolean
        Public ReadOnly Property Templates As New List(Of RowTemplate)
        Public ReadOnly DataRows As RowCollection
        Public Property Border As Boolean
        Public Property GridColor As Color
        Public Property MultiSelect As Boolean
        Public Property SelectionMode As SelectionMode

        ''' <summary>
        ''' A click inside a cell; the click itself selects nothing.
        ''' </summary>
        Public Event CellClick(ByVal sender As Object, ByVal e As CellEventArgs)

        Sub New()
            DataRows = New RowCollection(Me)
            DoubleBuffered = True
            Controls.Add(vsbRows)
            AddHandler vsbRows.ValueChanged, Sub() Invalidate()
        End Sub

        Property ScrollbarWidth() As Integer
            Get
                Return vsbRows.Width
            End Get
            Set(ByVal Value As Integer)
                vsbRows.Width = Value
            End Set
        End Property

        ''' <summary>
        ''' BeginInit holds the repaint until EndInit.
        ''' </summary>
        Public Sub BeginInit()
            boolInit = True
        End Sub

        Public Sub EndInit()
            boolInit = False
            Changed()
        End Sub

        Friend Sub Changed()
            If boolInit Then Return
            Dim intTotal As Integer = DataRows.Sum(Function(drow) Templates(drow.CurrentTemplateIndex).Height)
            vsbRows.Visible = intTotal > ClientSize.Height
            vsbRows.LargeChange = Math.Max(1, ClientSize.Height)
            vsbRows.Maximum = Math.Max(0, intTotal - 1)
            vsbRows.Value = Math.Min(vsbRows.Value, Math.Max(0, intTotal - ClientSize.Height))
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        ''' <summary>
        ''' Calls Visit with each row's index and rectangle, from the top, until it returns True.
        ''' </summary>
        Private Sub ForEachRow(ByVal Visit As Func(Of Integer, Rectangle, Boolean))
            Dim intTop As Integer = If(vsbRows.Visible, -vsbRows.Value, 0)
            For intIndex As Integer = 0 To DataRows.Count - 1
                Dim intHeight As Integer = Templates(DataRows(intIndex).CurrentTemplateIndex).Height
                If Visit(intIndex, New Rectangle(0, intTop, ClientSize.Width, intHeight)) Then Return
                intTop += intHeight
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            ForEachRow(Function(intIndex, rect)
                           Dim tmpl As RowTemplate = Templates(DataRows(intIndex).CurrentTemplateIndex)
                           If Not tmpl.BackColor.IsEmpty Then e.Graphics.FillRectangle(New SolidBrush(tmpl.BackColor), rect)
                           For Each cll As Cell In tmpl.CellTemplates
                               Dim rectCell As Rectangle = cll.Bounds
                               rectCell.Offset(rect.Location)
                               cll.Draw(e.Graphics, rectCell, DataRows(intIndex), Font)
                           Next
                           Return False
                       End Function)
        End Sub

        ''' <summary>
        ''' The cell drawn last wins where cells overlap.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            ForEachRow(Function(intIndex, rect)
                           If Not rect.Contains(e.Location) Then Return False
                           Dim lstCells As List(Of Cell) = Templates(DataRows(intIndex).CurrentTemplateIndex).CellTemplates
                           For intCell As Integer = lstCells.Count - 1 To 0 Step -1
                               Dim rectCell As Rectangle = lstCells(intCell).Bounds
                               rectCell.Offset(rect.Location)
                               If rectCell.Contains(e.Location) Then
                                   RaiseEvent CellClick(Me, New CellEventArgs(DataRows(intIndex), intIndex, intCell))
                                   Exit For
                               End If
                           Next
                           Return True
                       End Function)
        End Sub
    End Class

End Namespace
