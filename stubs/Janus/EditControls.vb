' Stand-in for the Janus controls, written for this project: a small replacement on standard WinForms controls, not the vendor's code.
Imports Janus.Windows.UI

Namespace Janus.Windows.GridEX.EditControls

    Public Enum EditButtonStyle
        Image = 1 ' 0 (unnamed) = no button
    End Enum

    ''' <summary>A TextBox with an image button docked at its right edge (shown when ButtonStyle is Image).
    ''' The button settings are applied when the control is created.</summary>
    Public Class EditBox
        Inherits TextBox
        Private ReadOnly mButton As New Button With {.Dock = DockStyle.Right, .Visible = False, .TabStop = False,
            .FlatStyle = FlatStyle.Flat, .Cursor = Cursors.Hand}
        Public Event ButtonClick As EventHandler
        Public Property ButtonImage As Image
        Public Property ButtonImageSize As New Size(16, 16)
        Public Property ButtonStyle As EditButtonStyle

        Public Sub New()
            mButton.FlatAppearance.BorderSize = 0
            Controls.Add(mButton)
            AddHandler mButton.Click, Sub(s, e) RaiseEvent ButtonClick(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            mButton.Visible = (ButtonStyle = EditButtonStyle.Image)
            mButton.Width = ButtonImageSize.Width + 8
            If ButtonImage IsNot Nothing AndAlso Not ButtonImageSize.IsEmpty Then mButton.Image = New Bitmap(ButtonImage, ButtonImageSize)
        End Sub
    End Class

End Namespace

Namespace Janus.Windows.EditControls

    ''' <summary>A Button whose text and back colours follow the state styles (normal, hot, pressed, disabled);
    ''' Appearance, FlatBorderColor and UseThemes are applied when the handle is created.</summary>
    Public Class UIButton
        Inherits Button
        Public Property Appearance As Appearance
        Public Property FlatBorderColor As Color
        Public Property UseThemes As Boolean
        Public Property ImageSize As New Size(16, 16)
        Public ReadOnly Property ActiveFormatStyle As New UIFormatStyle
        Public ReadOnly Property StateStyles As New UIStateStyles

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            FlatStyle = If(Appearance = Appearance.FlatBorderless, FlatStyle.Flat, FlatStyle.Standard)
            FlatAppearance.BorderSize = If(Appearance = Appearance.FlatBorderless, 0, 1)
            If FlatBorderColor.A = 255 Then FlatAppearance.BorderColor = FlatBorderColor ' WinForms refuses transparent ones
            UseVisualStyleBackColor = UseThemes
            MyBase.OnHandleCreated(e)
        End Sub
        Private Function CurrentStyle() As UIFormatStyle
            If Not Enabled Then Return StateStyles.DisabledFormatStyle
            If IsHandleCreated AndAlso ClientRectangle.Contains(PointToClient(MousePosition)) Then
                Return If(MouseButtons = Global.System.Windows.Forms.MouseButtons.Left, StateStyles.PressedFormatStyle, StateStyles.HotFormatStyle)
            End If
            Return StateStyles.FormatStyle
        End Function
        Public Overrides Property ForeColor As Color
            Get
                For Each c In {CurrentStyle().ForeColor, StateStyles.FormatStyle.ForeColor, ActiveFormatStyle.ForeColor}
                    If Not c.IsEmpty Then Return c
                Next
                Return MyBase.ForeColor
            End Get
            Set(value As Color)
                MyBase.ForeColor = value
            End Set
        End Property
        Public Overrides Property BackColor As Color
            Get
                Dim s = CurrentStyle()
                Return If(s.BackColor.IsEmpty OrElse s.BackColorAlphaMode = AlphaMode.Transparent, MyBase.BackColor, s.BackColor)
            End Get
            Set(value As Color)
                MyBase.BackColor = value
            End Set
        End Property
    End Class

    ''' <summary>An item of an unbound UIComboBox: shows Text; SelectedValue maps to Value.</summary>
    Public Class UIComboBoxItem
        Public Property Text As String
        Public Property Value As Object
        Public Property IsSeparator As Boolean
        Public ReadOnly Property FormatStyle As New UIFormatStyle
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class UIComboBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        ''' <summary>Bound: the ComboBox's own SelectedValue. Unbound UIComboBoxItems: the selected item's Value.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                Dim it = TryCast(SelectedItem, UIComboBoxItem)
                Return If(DataSource Is Nothing AndAlso it IsNot Nothing, it.Value, MyBase.SelectedValue)
            End Get
            Set(value As Object)
                If DataSource IsNot Nothing Then MyBase.SelectedValue = value : Return
                For i = 0 To Items.Count - 1
                    Dim it = TryCast(Items(i), UIComboBoxItem)
                    If it IsNot Nothing AndAlso Equals(it.Value, value) Then SelectedIndex = i : Return
                Next
                SelectedIndex = -1
            End Set
        End Property
    End Class

    ''' <summary>A ProgressBar painted here: a bar in ProgressFormatStyle.BackColor and, optionally, "N %".</summary>
    Public Class UIProgressBar
        Inherits ProgressBar
        Public Property ShowPercentage As Boolean
        Public Property UseThemes As Boolean
        Public ReadOnly Property ProgressFormatStyle As New UIFormatStyle

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim r = ClientRectangle, f = ProgressFormatStyle
            Dim pct = (Value - Minimum) * 100 \ Math.Max(1, Maximum - Minimum)
            e.Graphics.Clear(BackColor)
            Using b As New SolidBrush(If(f.BackColor.IsEmpty, SystemColors.Highlight, f.BackColor))
                e.Graphics.FillRectangle(b, 0, 0, r.Width * pct \ 100, r.Height)
            End Using
            ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If ShowPercentage Then TextRenderer.DrawText(e.Graphics, pct & " %", Font, r,
                If(f.ForeColor.IsEmpty, ForeColor, f.ForeColor), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

End Namespace
