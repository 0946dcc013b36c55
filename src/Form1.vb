''' <summary>
''' Shows a resizable measuring window and tracks its pixel size. Left-dragging anywhere inside the
''' window moves it, using the press offset stored by MouseDown. The WndProc override treats a
''' 5-pixel band along each edge as a resize border. Timer1 copies the current size into
''' widthAndHeightText as "width, height", and Button2 on Information_Form copies that text to the
''' clipboard. Ctrl+arrow keys move the window by one pixel and Shift+arrow keys resize it by one
''' pixel.
''' </summary>
Public Class Form1
    'Interface Begins
    Private IsFormBeingDragged As Boolean = False
    ''' <summary>
    ''' These hold the cursor's client coordinates at the moment of the press. MouseMove applies
    ''' them as an offset so the grabbed point stays under the cursor.
    ''' </summary>
    Private MouseDownX As Integer
    Private MouseDownY As Integer
    'Interface ends

    Const HTCAPTION As Integer = &H2
    Const HTLEFT As Integer = &HA
    Const HTRIGHT As Integer = &HB
    Const HTTOP As Integer = &HC
    Const HTTOPLEFT As Integer = &HD
    Const HTTOPRIGHT As Integer = &HE
    Const HTBOTTOM As Integer = &HF
    Const HTBOTTOMLEFT As Integer = &H10
    Const HTBOTTOMRIGHT As Integer = &H11
    ''' <summary>
    ''' WndProc answers this message with one of the HT codes above, which tells Windows which part
    ''' of the window the cursor is over.
    ''' </summary>
    Const WM_NCHITTEST As Integer = &H84
    Public widthVar As Integer
    Public heightVar As Integer
    Public widthAndHeightText As String
    Public toolTip1 As New ToolTip()


    Private Sub Form1_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = True

            MouseDownX = e.X
            MouseDownY = e.Y
            ' Both text boxes are reset on every left press. The Integer 0 is converted implicitly
            ' to the text "0".
            Information_Form.TextBox1.Text = 0
            Information_Form.TextBox2.Text = 0
        End If
    End Sub

    Private Sub Form1_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If e.Button = MouseButtons.Left Then

            IsFormBeingDragged = False

        End If

    End Sub

    Private Sub Form1_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If IsFormBeingDragged Then
            Dim MousePos As Point
            ' For example, if the form is at (100, 200) and was grabbed at (10, 10), a move to
            ' client point (15, 12) places it at (105, 202). The grab point is then back at (10,
            ' 10) under the cursor.
            MousePos.X = Me.Location.X + (e.X - MouseDownX)
            MousePos.Y = Me.Location.Y + (e.Y - MouseDownY)
            Me.Location = MousePos

        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        widthVar = Me.Width
        heightVar = Me.Height
        ' The copied text is only as fresh as the last tick, so it can lag a resize by up to one
        ' timer interval.
        widthAndHeightText = widthVar.ToString + ", " + heightVar.ToString
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Timer1.Start()
        toolTip1.SetToolTip(Me, "Drag the corners of the window to get the pixel width.")
        Information_Form.Show()
        ' Button2_Click has no Handles clause, so this line is what wires it. It attaches to
        ' whatever instance Information_Form refers to when the form loads.
        AddHandler Information_Form.Button2.Click, AddressOf Button2_Click

    End Sub

    'Key Presses

    Private Sub Form1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = "" Or e.KeyChar = "K" Then
            MessageBox.Show("Pressed!")
        End If
    End Sub

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' True is -1, so Keys.Right And e.Control is Keys.Right only while Ctrl is held and 0 otherwise;
        ' with Ctrl and Shift both held, the Ctrl cases match first and the window moves instead
        ' of resizing.
        Select Case e.KeyCode
            ' Ctrl + Arrow Case

            Case Keys.Right And e.Control
                'you can use "and" with a negative boolean
                Me.Location = New Point(Me.Location.X + 1, Me.Location.Y + 0)
                ' Marking the key as handled stops further default processing of the arrow key
                ' after the window is nudged.
                e.Handled = True
            Case Keys.Left And e.Control
                Me.Location = New Point(Me.Location.X - 1, Me.Location.Y + 0)
                e.Handled = True
            Case Keys.Up And e.Control
                Me.Location = New Point(Me.Location.X + 0, Me.Location.Y - 1)
                e.Handled = True
            Case Keys.Down And e.Control
                Me.Location = New Point(Me.Location.X + 0, Me.Location.Y + 1)
                e.Handled = True

                ' Shift + Arrow Case
            Case Keys.Right And e.Shift
                'you can use "and" with a negative boolean

                Me.Width = Me.Width + 1
                e.Handled = True
            Case Keys.Left And e.Shift
                Me.Width = Me.Width - 1
                e.Handled = True
            Case Keys.Up And e.Shift
                Me.Height = Me.Height - 1
                e.Handled = True
            Case Keys.Down And e.Shift
                Me.Height = Me.Height + 1
                e.Handled = True
        End Select
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_NCHITTEST Then
            ' LParam carries screen coordinates, with X in the low word and Y in the high word.
            ' The Point(Integer) constructor splits them that way, and PointToClient then makes
            ' them relative to the form.
            Dim pos As New Point(m.LParam.ToInt32())
            pos = Me.PointToClient(pos)
            ' Corners are tested before plain edges so a point near two edges resizes diagonally.
            ' For example, with Width 300, point (297, 2) passes X > 295 and Y < 5 and returns
            ' HTTOPRIGHT.
            If pos.X < 5 AndAlso pos.Y < 5 Then
                m.Result = New IntPtr(HTTOPLEFT)
            ElseIf pos.X > Me.Width - 5 AndAlso pos.Y < 5 Then
                m.Result = New IntPtr(HTTOPRIGHT)
            ElseIf pos.Y < 5 Then
                m.Result = New IntPtr(HTTOP)
            ElseIf pos.X < 5 AndAlso pos.Y > Me.Height - 5 Then
                m.Result = New IntPtr(HTBOTTOMLEFT)
            ElseIf pos.X > Me.Width - 5 AndAlso pos.Y > Me.Height - 5 Then
                m.Result = New IntPtr(HTBOTTOMRIGHT)
            ElseIf pos.Y > Me.Height - 5 Then
                m.Result = New IntPtr(HTBOTTOM)
            ElseIf pos.X < 5 Then
                m.Result = New IntPtr(HTLEFT)
            ElseIf pos.X > Me.Width - 5 Then
                m.Result = New IntPtr(HTRIGHT)
            Else
                ' Interior points get default hit-testing and stay client area, so mouse events
                ' still reach the drag handlers.
                MyBase.WndProc(m)
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        My.Computer.Clipboard.SetText(widthAndHeightText)
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs)

    End Sub

End Class
