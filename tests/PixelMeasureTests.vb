Imports System.Reflection
Imports System.Threading
Imports App = Pixel_Measure.My.MyProject

'The program runs as it starts, on a thread of its own; each test works on its forms on that thread.
Public Class PixelMeasureTests
    ''' <summary>
    ''' One program instance is started for the whole test class: as a shared read-only field this
    ''' is set once, before any test touches it, and every test then reuses the same forms and UI
    ''' thread.
    ''' </summary>
    Shared ReadOnly Ui As SynchronizationContext = StartProgram()

    Shared Function StartProgram() As SynchronizationContext
        Dim context As SynchronizationContext = Nothing
        Dim started As New ManualResetEvent(False)
        Dim uiThread As New Thread(Sub()
                                       'Idle comes once the message loop runs, with the start done.
                                       AddHandler Application.Idle, Sub()
                                                                        ' The handler stays attached, so each later Idle
                                                                        ' stores the same context again and sets an event
                                                                        ' that is already set; only the first run matters to
                                                                        ' the waiting caller.
                                                                        context = SynchronizationContext.Current
                                                                        started.Set()
                                                                    End Sub
                                       Pixel_Measure.My.MyApplication.Main(New String() {})
                                   End Sub)
        ' Windows Forms and the clipboard need a single-threaded apartment, which has to be chosen
        ' before the thread starts.
        uiThread.SetApartmentState(ApartmentState.STA)
        ' As a background thread, the endless message loop does not keep the test process alive
        ' after the tests finish.
        uiThread.IsBackground = True
        uiThread.Start()
        started.WaitOne(10000)
        Return context
    End Function

    ''' <summary>
    ''' Send blocks until the delegate has run on the UI thread, so the closure has written result
    ''' before it is returned.
    ''' </summary>
    Shared Function OnUi(Of T)(work As Func(Of T)) As T
        Dim result As T
        Ui.Send(Sub(state) result = work(), Nothing)
        Return result
    End Function

    'Calls a form's protected method, as Windows Forms does when input arrives.
    Shared Function Send(target As Control, method As String, e As Object) As Object
        ' The argument array is kept because reflection writes a ByRef parameter back into it; for
        ' WndProc this is how the caller reads Message.Result.
        Dim args = New Object() {e}
        ' The method is looked up on Control, but Invoke dispatches virtually, so an override in
        ' Form1 is the code that runs.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
        Return args(0)
    End Function

    'Waits for the timers to bring a value up to date.
    Shared Sub WaitFor(expected As Func(Of Object), actual As Func(Of Object))
        ' This polls up to 30 times, 100 ms apart. The sleep happens off the UI thread, which
        ' leaves the timers free to tick between checks.
        For i = 1 To 30
            If OnUi(Function() actual().Equals(expected())) Then Exit For
            Thread.Sleep(100)
        Next
        ' If the timers never caught up, this final comparison fails and shows both strings.
        Assert.Equal(OnUi(expected), OnUi(actual))
    End Sub

    <Fact>
    Sub StartOpensMeasuringWindowAndInformationWindow()
        Assert.True(OnUi(Function() App.Application.ApplicationContext.MainForm Is App.Forms.Form1 AndAlso App.Forms.Form1.Visible AndAlso App.Forms.Information_Form.Visible))
    End Sub

    <Fact>
    Sub InformationWindowFollowsResize()
        Dim f = OnUi(Function() App.Forms.Form1)
        Dim info = OnUi(Function() App.Forms.Information_Form)
        Ui.Send(Sub(state) f.Width += 7, Nothing)
        ' Both sides are joined the same way. For example, a 300 by 200 window must read "300,
        ' 200" from the two text boxes.
        WaitFor(Function() f.Width & ", " & f.Height, Function() info.TextBox1.Text & ", " & info.TextBox2.Text)
    End Sub

    <Fact>
    Sub CopyButtonPutsWidthAndHeightOnClipboard()
        Dim f = OnUi(Function() App.Forms.Form1)
        ' The click waits for widthAndHeightText to be current, so the clipboard gets the present
        ' size and not an older one.
        WaitFor(Function() f.Width & ", " & f.Height, Function() f.widthAndHeightText)
        Ui.Send(Sub(state) App.Forms.Information_Form.Button2.PerformClick(), Nothing)
        Assert.Equal(OnUi(Function() f.Width & ", " & f.Height), OnUi(Function() Clipboard.GetText()))
    End Sub

    <Fact>
    Sub DragMovesWindowByPointerDistanceAndZeroesFigures()
        Ui.Send(
            Sub(state)
                Dim f = App.Forms.Form1, start = f.Location
                Send(f, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0))
                Assert.Equal("0", App.Forms.Information_Form.TextBox1.Text)
                Assert.Equal("0", App.Forms.Information_Form.TextBox2.Text)
                ' From the press at (20,20) to (23,18) the pointer moves by +3 and −2, which the
                ' form's location must follow. A move with no button after release must not shift
                ' it.
                Send(f, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 23, 18, 0))
                Send(f, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 23, 18, 0))
                Send(f, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 40, 40, 0))
                Assert.Equal(New Point(start.X + 3, start.Y - 2), f.Location)
            End Sub, Nothing)
    End Sub

    <Fact>
    Sub ArrowKeysMoveWithCtrlResizeWithShiftAndAloneDoNothing()
        Ui.Send(
            Sub(state)
                Dim f = App.Forms.Form1, start = f.Bounds
                ' Ctrl+Right moves the form one pixel and Shift+Down makes it one pixel taller. A
                ' bare Left must leave the bounds as they are.
                Send(f, "OnKeyDown", New KeyEventArgs(Keys.Right Or Keys.Control))
                Assert.Equal(start.X + 1, f.Left)
                Send(f, "OnKeyDown", New KeyEventArgs(Keys.Down Or Keys.Shift))
                Assert.Equal(start.Height + 1, f.Height)
                Send(f, "OnKeyDown", New KeyEventArgs(Keys.Left))
                Assert.Equal(New Rectangle(start.X + 1, start.Y, start.Width, start.Height + 1), f.Bounds)
            End Sub, Nothing)
    End Sub

    <Fact>
    Sub HitTestAnswersBorderBandAndLeavesInterior()
        Ui.Send(
            Sub(state)
                Dim f = App.Forms.Form1
                Dim hit = Function(x As Integer, y As Integer)
                              Dim p = f.PointToScreen(New Point(x, y))
                              ' &H84 is WM_NCHITTEST. The lParam packs the screen y into the high
                              ' word and x into the low word.
                              Dim m = Message.Create(f.Handle, &H84, IntPtr.Zero, New IntPtr(p.Y << 16 Or p.X))
                              Return CType(Send(f, "WndProc", m), Message).Result.ToInt32()
                          End Function
                ' &HA is HTLEFT and &H11 is HTBOTTOMRIGHT. The range 10 to 17 covers every sizing
                ' edge and corner code, so an interior point must answer something outside it.
                Assert.Equal(&HA, hit(2, 50))
                Assert.Equal(&H11, hit(f.Width - 2, f.Height - 2))
                Assert.NotInRange(hit(50, 50), &HA, &H11)
            End Sub, Nothing)
    End Sub

    <Fact>
    Sub KShowsPressedAndOtherKeysShowNothing()
        Dim f = OnUi(Function() App.Forms.Form1)
        ' Post queues the presses without waiting, because a press that opens a modal box would
        ' block Send until the box closed.
        Ui.Post(Sub(state) Send(f, "OnKeyPress", New KeyPressEventArgs("x"c)), Nothing)
        Ui.Post(Sub(state) Send(f, "OnKeyPress", New KeyPressEventArgs("K"c)), Nothing)
        'A modal box still runs the calls that reach its thread, so these come after both key presses;
        'Mono's message box keeps its text in msgbox_text.
        Dim boxes = OnUi(Function() Application.OpenForms.Cast(Of Form).Except({f, App.Forms.Information_Form}).ToArray())
        Dim text = boxes.Select(Function(box) box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)).ToArray()
        ' Boxes are closed newest first, so the topmost modal box goes before the one beneath it.
        For Each box In boxes.Reverse()
            Ui.Send(Sub(state) box.Close(), Nothing)
        Next
        ' Only the "K" press may open a box, and its text must be "Pressed!".
        Assert.Equal({"Pressed!"}, text)
    End Sub
End Class
