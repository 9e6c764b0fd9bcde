' Stand-in for the C1InputPanel control library: a panel that lays out its input items (Windows Forms
' controls) in rows, columns and groups.
Imports System.ComponentModel

Namespace C1.Win.C1InputPanel

    ' Where the next item goes: same row, next row, top of a new column, or below the whole group.
    Public Enum BreakType
        None
        Row
        Column
        Group
    End Enum

    Public Enum Visibility
        Visible
        Hidden
        Collapsed
    End Enum

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Enum InputComboBoxStyle
        DropDownList
    End Enum

    Friend Interface IInputItem
        Property Break As BreakType
    End Interface

    Public Class C1InputPanel
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property Items As ControlCollection = Controls
        Public Property VisualStyle As VisualStyle
        Private busy As Boolean

        Public Sub New()
            AutoScroll = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Items flow left to right; Break decides where the next one starts. A group header takes a
        ' full row and starts a new group. Each finished row is centred vertically; the panel scrolls
        ' when they do not fit.
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If busy Then Return
            busy = True
            Const m As Integer = 6, gap As Integer = 4
            Dim x = m, y = m, rowH = 0, colX = m, colTop = m, colRight = m, grpBottom = m
            Dim o = AutoScrollPosition
            Dim row As New List(Of Control)
            Dim endRow = Sub()
                             For Each r In row
                                 r.Top = o.Y + y + r.Padding.Top + (rowH - r.Padding.Vertical - r.Height) \ 2
                             Next
                             row.Clear()
                             If rowH > 0 Then y += rowH + gap
                             rowH = 0
                             x = colX
                             grpBottom = Math.Max(grpBottom, y)
                         End Sub
            For Each c As Control In Controls
                If TypeOf c Is InputGroupHeader Then
                    endRow()
                    c.SetBounds(o.X + m, o.Y + grpBottom, Width - SystemInformation.VerticalScrollBarWidth - 2 * m, c.Height)
                    y = grpBottom + c.Height + gap
                    colTop = y : colX = m : x = m : colRight = m : grpBottom = y
                    Continue For
                End If
                Dim lbl = TryCast(c, InputLabel)
                If lbl Is Nothing OrElse lbl.Visibility <> Global.C1.Win.C1InputPanel.Visibility.Collapsed Then
                    c.Left = o.X + x + c.Padding.Left
                    row.Add(c)
                    x += c.Padding.Horizontal + c.Width + gap
                    rowH = Math.Max(rowH, c.Padding.Vertical + c.Height)
                    colRight = Math.Max(colRight, x)
                End If
                Select Case CType(c, IInputItem).Break
                    Case BreakType.Row
                        endRow()
                    Case BreakType.Column
                        endRow()
                        colX = colRight + 12 : x = colX : y = colTop
                    Case BreakType.Group
                        endRow()
                        y = grpBottom : colTop = y : colX = m : x = m : colRight = m
                End Select
            Next
            endRow()
            busy = False
        End Sub
    End Class

    Public Class InputLabel
        Inherits Label
        Implements IInputItem

        Public Property Break As BreakType = BreakType.None Implements IInputItem.Break
        Private vis As Visibility

        Public Sub New()
            AutoSize = True
            TextAlign = ContentAlignment.MiddleLeft
        End Sub

        ' A label given a width keeps it; one without sizes to its text.
        Public Shadows Property Width As Integer
            Get
                Return MyBase.Width
            End Get
            Set(value As Integer)
                AutoSize = False
                MyBase.Width = value
            End Set
        End Property

        ' Hidden keeps the label's place in the layout, Collapsed gives it up.
        Public Property Visibility As Visibility
            Get
                Return vis
            End Get
            Set(value As Visibility)
                vis = value
                Visible = (value = Global.C1.Win.C1InputPanel.Visibility.Visible)
                If Parent IsNot Nothing Then Parent.PerformLayout()
            End Set
        End Property
    End Class

    Public Class InputGroupHeader
        Inherits Label

        Public Sub New()
            AutoSize = False
            Height = 24
            TextAlign = ContentAlignment.BottomLeft
            ForeColor = Color.FromArgb(21, 66, 139)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawLine(Pens.SteelBlue, 0, Height - 1, Width, Height - 1)
        End Sub
    End Class

    Public Class InputTextBox
        Inherits TextBox
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break
    End Class

    Public Class InputMaskedTextBox
        Inherits MaskedTextBox
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break

        ' The text with its literals up to the last character typed ("" when nothing is), as
        ' Windows Forms gives it; Mono's MaskedTextBox pads it with the mask's literals.
        Public Overrides Property Text As String
            Get
                Return Strings.Left(MyBase.Text, MaskedTextProvider.LastAssignedPosition + 1)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
    End Class

    Public Class InputButton
        Inherits Button
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break
    End Class

    Public Class InputImage
        Inherits PictureBox
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break

        Public Sub New()
            SizeMode = PictureBoxSizeMode.AutoSize
        End Sub
    End Class

    Public Class InputCheckBox
        Inherits CheckBox
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break

        Public Sub New()
            AutoSize = True
        End Sub
    End Class

    Public Class InputDatePicker
        Inherits DateTimePicker
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break

        Public Sub New()
            Format = DateTimePickerFormat.Short
            Width = 110
        End Sub
    End Class

    Public Class InputComboBox
        Inherits ComboBox
        Implements IInputItem
        Public Property Break As BreakType = BreakType.Row Implements IInputItem.Break
        Private vm As String = ""

        Public Shadows Property DropDownStyle As InputComboBoxStyle
            Get
                Return InputComboBoxStyle.DropDownList
            End Get
            Set(value As InputComboBoxStyle)
                MyBase.DropDownStyle = ComboBoxStyle.DropDownList
            End Set
        End Property

        ' Kept here, not in ListControl (which matches the field ignoring case): the value field
        ' is found by its exact name only.
        Public Shadows Property ValueMember As String
            Get
                Return vm
            End Get
            Set(value As String)
                vm = If(value, "")
            End Set
        End Property

        ' The item's field named ValueMember; the item itself when it has no such field.
        Private Function ValueOf(item As Object) As Object
            Dim p = If(vm = "", Nothing, TypeDescriptor.GetProperties(item).Find(vm, False))
            Return If(p Is Nothing, item, p.GetValue(item))
        End Function

        ' Setting selects the first item whose value equals (or reads the same as) the one given,
        ' or nothing when none does.
        Public Shadows Property SelectedValue As Object
            Get
                Return If(SelectedItem Is Nothing, Nothing, ValueOf(SelectedItem))
            End Get
            Set(value As Object)
                For i = 0 To Items.Count - 1
                    Dim v = ValueOf(Items(i))
                    If Equals(v, value) OrElse (v IsNot Nothing AndAlso value IsNot Nothing AndAlso v.ToString() = value.ToString()) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property
    End Class

End Namespace
