' Stand-in for DevExpress XtraEditors: the editors and buttons the forms use, each built on the
' Windows Forms control that does the same work (TextBox, NumericUpDown, DateTimePicker, ComboBox,
' Button, a button-look CheckBox and ProgressBar).
Imports System.Globalization
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ' A text box; EditValueChanged follows every change of the text.
    Public Class TextEdit
        Inherits TextBox
        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As RepositoryItemTextEdit
        ' Enter moves the focus on to the next control instead of pressing the form's default button.
        Public Property EnterMoveNextControl As Boolean
        Private accepted As String = ""
        Private reverting As Boolean

        Public Sub New()
            Properties = New RepositoryItemTextEdit(Me)
        End Sub

        Public Property ToolTip As String
            Get
                Return Utils.Tip.GetToolTip(Me)
            End Get
            Set(value As String)
                Utils.Tip.SetToolTip(Me, value)
            End Set
        End Property

        ' Typed text the mask refuses is taken back, leaving the caret where the refused typing was;
        ' text set by the program is taken as it is.
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If reverting Then Return
            If Focused AndAlso Not Properties.Mask.Accepts(Text) Then
                Dim caret = Math.Max(0, SelectionStart - (TextLength - accepted.Length))
                reverting = True
                Text = accepted
                reverting = False
                SelectionStart = Math.Min(caret, TextLength)
                Return
            End If
            accepted = Text
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub

        ' Mono's TextBox shows its built-in menu before any ContextMenuStrip, so a menu given drops it.
        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            If ContextMenuStrip IsNot Nothing Then ContextMenu = Nothing
            MyBase.OnContextMenuStripChanged(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return (EnterMoveNextControl AndAlso keyData = Keys.Enter) OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If EnterMoveNextControl AndAlso e.KeyCode = Keys.Enter AndAlso Not e.Handled AndAlso Parent IsNot Nothing Then
                e.SuppressKeyPress = True
                Parent.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextEdit
        Public Sub New()
            Multiline = True
            ScrollBars = ScrollBars.Vertical
        End Sub
    End Class

    ' A time typed as HH:mm. Digits overwrite the digits in place; Up and Down step the hour or the
    ' minute under the caret. Text that is no time falls back to the last good time when left.
    Public Class TimeEdit
        Inherits TextEdit
        Private Shared ReadOnly Formats As String() = {"H:mm", "HH:mm", "Hmm", "HHmm", "H"}
        Private lastTime As Date

        Public Sub New()
            MaxLength = 5
            Text = "00:00"
        End Sub

        Public Property Time As Date
            Get
                Dim t As Date
                If Date.TryParseExact(Text.Trim, Formats, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, t) Then lastTime = t
                Return lastTime
            End Get
            Set(value As Date)
                lastTime = New Date(value.TimeOfDay.Ticks)
                Text = lastTime.ToString("HH:mm", CultureInfo.InvariantCulture)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Time
            End Get
            Set(value As Object)
                Time = CDate(value)
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Char.IsDigit(e.KeyChar) AndAlso SelectionLength = 0 AndAlso TextLength = 5 AndAlso SelectionStart < 5 Then
                Dim p = If(SelectionStart = 2, 3, SelectionStart)
                Text = Text.Remove(p, 1).Insert(p, e.KeyChar)
                SelectionStart = If(p = 1, 3, p + 1)
                e.Handled = True
            ElseIf Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = ":"c OrElse Char.IsControl(e.KeyChar)) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                Dim caret = SelectionStart, stepBy = If(e.KeyCode = Keys.Up, 1, -1)
                Dim t = Time
                Time = If(caret <= 2, t.AddDays(1).AddHours(stepBy), t.AddDays(1).AddMinutes(stepBy))
                SelectionStart = caret
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            Time = Time
            MyBase.OnLeave(e)
        End Sub
    End Class

    ' A spin box; a blank text reads as 0, as an editor holding no value.
    Public Class SpinEdit
        Inherits NumericUpDown
        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As RepositoryItemSpinEdit

        Public Sub New()
            Properties = New RepositoryItemSpinEdit(Me)
        End Sub

        Public Shadows Property Value As Decimal
            Get
                Return If(String.IsNullOrWhiteSpace(Text), 0D, MyBase.Value)
            End Get
            Set(value As Decimal)
                MyBase.Value = Math.Min(Math.Max(value, Minimum), Maximum)
                UpdateEditText()
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = CDec(value)
            End Set
        End Property

        ' A blank text stays blank when the box is left.
        Protected Overrides Sub ValidateEditText()
            If Not String.IsNullOrWhiteSpace(Text) Then MyBase.ValidateEditText()
        End Sub

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
    End Class

    ' A date picker whose tick box holds "no date": then Text is empty.
    Public Class DateEdit
        Inherits DateTimePicker
        Public ReadOnly Property Properties As New RepositoryItemDateEdit

        Public Sub New()
            Format = DateTimePickerFormat.Short
            ShowCheckBox = True
            Checked = False
        End Sub

        Public Property DateTime As Date
            Get
                Return Value
            End Get
            Set(value As Date)
                Me.Value = value
                Checked = True
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return If(Checked, CObj(Value), Nothing)
            End Get
            Set(value As Object)
                If value Is Nothing Then Checked = False Else DateTime = CDate(value)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return If(Checked, MyBase.Text, "")
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then Checked = False Else MyBase.Text = value
            End Set
        End Property
    End Class

    ' An editable drop-down list.
    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As RepositoryItemComboBox

        Public Sub New()
            Properties = New RepositoryItemComboBox(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = CStr(value)
            End Set
        End Property

        ' Mono's ComboBox drops the selection without SelectedIndexChanged when a key is typed, and raises
        ' nothing when -1 is set again: both raise it here, so the forms see every change of the item.
        ' Its list cleared, it keeps the text with no item: -1 set then empties the text too.
        Private raisedIndex As Integer = -1, selecting As Boolean

        Public Overrides Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(value As Integer)
                selecting = True
                Try
                    If value = -1 AndAlso MyBase.SelectedIndex = -1 Then Text = Nothing : OnSelectedIndexChanged(EventArgs.Empty) Else MyBase.SelectedIndex = value
                Finally
                    selecting = False
                End Try
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            raisedIndex = SelectedIndex
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not selecting AndAlso SelectedIndex <> raisedIndex Then OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        ' Mono's ComboBox drops the selection without SelectedIndexChanged when Enter reaches its text.
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If e.KeyChar = vbCr Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    ' A button showing Image, or ImageList's picture at ImageIndex when both are set.
    Public Class SimpleButton
        Inherits Button
        Private img As Image, list As ImageList, index As Integer = -1, imageAt As ImageLocation

        Public Sub New()
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        Public Shadows Property Image As Image
            Get
                Return img
            End Get
            Set(value As Image)
                img = value
                ShowImage()
            End Set
        End Property

        Public Shadows Property ImageList As ImageList
            Get
                Return list
            End Get
            Set(value As ImageList)
                list = value
                ShowImage()
            End Set
        End Property

        Public Shadows Property ImageIndex As Integer
            Get
                Return index
            End Get
            Set(value As Integer)
                index = value
                ShowImage()
            End Set
        End Property

        ' MiddleCenter lays the picture over the text.
        Public Property ImageLocation As ImageLocation
            Get
                Return imageAt
            End Get
            Set(value As ImageLocation)
                imageAt = value
                TextImageRelation = TextImageRelation.Overlay
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return Utils.Tip.GetToolTip(Me)
            End Get
            Set(value As String)
                Utils.Tip.SetToolTip(Me, value)
            End Set
        End Property

        Private Sub ShowImage()
            MyBase.Image = If(list IsNot Nothing AndAlso index >= 0 AndAlso index < list.Images.Count, list.Images(index), img)
        End Sub
    End Class

    ' A push button that stays down while Checked; setting Checked raises CheckedChanged.
    Public Class CheckButton
        Inherits CheckBox
        Private imageAt As ImageLocation

        Public Sub New()
            Appearance = Appearance.Button
            TextAlign = ContentAlignment.MiddleCenter
        End Sub

        Public Property ImageLocation As ImageLocation
            Get
                Return imageAt
            End Get
            Set(value As ImageLocation)
                imageAt = value
                ImageAlign = ContentAlignment.MiddleCenter
            End Set
        End Property
    End Class

    Public Class MarqueeProgressBarControl
        Inherits ProgressBar
        Public ReadOnly Property Properties As New RepositoryItem
        Public Property EditValue As Object

        Public Sub New()
            Style = ProgressBarStyle.Marquee
        End Sub
    End Class

End Namespace
