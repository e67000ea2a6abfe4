Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as its user does: starts it, answers its modal windows in turn and
''' pumps its messages while waiting.
''' </summary>
Friend Module Ui
    ''' <summary>
    ''' The modal windows answered so far, as "TypeName: Text".
    ''' </summary>
    Friend ReadOnly Answered As New List(Of String)

    ''' <summary>
    ''' Runs action while each modal window that opens gets the next of answers; one that opens
    ''' with no answer left is cancelled, so that a test fails instead of hanging.
    ''' </summary>
    Friend Sub Answering(ByVal action As Action, ByVal ParamArray answers As Action(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim handled As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                ' Only the innermost answerer answers; an answer may open windows of its own.
                If Answerers.Last() IsNot timer Then Exit Sub
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If handled.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                    handled.Add(f)
                    Dim message As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Answered.Add(f.GetType().Name & ": " & f.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(f))))
                    If queue.Count = 0 Then
                        f.DialogResult = DialogResult.Cancel
                    Else
                        ' Answered after this tick, so that the timer can answer what the answer opens.
                        Dim answer As Action(Of Form) = queue.Dequeue()
                        f.BeginInvoke(New Action(Sub() answer(f)))
                    End If
                    Exit For
                Next
            End Sub
        Answerers.Add(timer)
        timer.Start()
        Try
            action()
        Finally
            Answerers.Remove(timer)
            timer.Dispose()
        End Try
    End Sub

    Private ReadOnly Answerers As New List(Of Timer)

    Friend ReadOnly Ok As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK

    ''' <summary>
    ''' Answers a file dialog as its user does: types the file's name and presses Open or Save.
    ''' </summary>
    Friend Function Choose(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim name As ComboBox = Descendants(f).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   name.Text = file
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) (New Control() {c}).Concat(Descendants(c)))
    End Function
    Friend ReadOnly Cancel As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel

    ''' <summary>
    ''' Starts the program with args through its application framework, answers the licence
    ''' dialog with OK (as a test may), runs body on the main window and closes it unsaved.
    ''' </summary>
    Friend Sub RunProgram(ByVal args As String(), ByVal body As Action(Of MainForm), Optional ByVal licence As Action(Of Form) = Nothing)
        OnOwnThread(Sub() RunHere(args, body, licence))
    End Sub

    Private Sub RunHere(ByVal args As String(), ByVal body As Action(Of MainForm), ByVal licence As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                ' The window is ready once its Load has drawn the frame, behind the licence dialog.
                Dim main As MainForm = Global.BeadDesigner.My.Application.OpenForms.OfType(Of MainForm)().FirstOrDefault(Function(f) Not f.IsDisposed AndAlso Field(Of Bitmap)(f, "imgBackGround") IsNot Nothing)
                If main Is Nothing Then Exit Sub
                timer.Stop()
                Try
                    body(main)
                Catch ex As Exception
                    failure = ex
                End Try
                If Not main.IsDisposed Then
                    TrayOf(main).IsDirty = False
                    main.Close()
                End If
            End Sub
        Answering(Sub()
                      timer.Start()
                      Global.BeadDesigner.My.Application.Run(args)
                  End Sub, If(licence, Ok))
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Runs action on a thread of its own, as a program's one UI thread: what a run leaves in its
    ''' message queue (the quit of Application.Exit) ends with the thread.
    ''' </summary>
    Friend Sub OnOwnThread(ByVal action As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   action()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        Assert.True(thread.Join(120000), "the program did not finish")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Friend Sub RunProgram(ByVal body As Action(Of MainForm))
        RunProgram(New String() {}, body)
    End Sub

    ''' <summary>
    ''' Pumps messages until condition holds or ms pass; returns the condition.
    ''' </summary>
    Friend Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' A private field of the program's window or control, as its designer named it.
    ''' </summary>
    Friend Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), T)
    End Function

    ''' <summary>
    ''' The messages shown so far whose caption or text holds part.
    ''' </summary>
    Friend Function Shown(ByVal part As String) As Integer
        Return Answered.Where(Function(a) a.Contains(part)).Count()
    End Function

    Friend Function Centre(ByVal bead As Bead) As Point
        Return Point.Round(New PointF(bead.Bounds.X + bead.Bounds.Width / 2, bead.Bounds.Y + bead.Bounds.Height / 2))
    End Function

    Friend Function BeadAt(ByVal main As MainForm, ByVal column As Integer, ByVal row As Integer) As Bead
        Return main.TrayGrid.Dimples.Cast(Of Bead)().First(Function(b) b.Column = column AndAlso b.Row = row)
    End Function

    Friend Function TrayOf(ByVal main As MainForm) As TrayControl
        Return Field(Of TrayControl)(main, "trayCurrent")
    End Function

    ''' <summary>
    ''' Moves the real pointer to a point of control and clicks it (xdotool, under the display).
    ''' </summary>
    Friend Sub ClickAt(ByVal control As Control, ByVal pt As Point, Optional ByVal button As Integer = 1)
        Dim screen As Point = control.PointToScreen(pt)
        Xdotool("mousemove " & screen.X & " " & screen.Y & " sleep 0.2 click " & button)
    End Sub

    Friend Sub Xdotool(ByVal arguments As String)
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False})
        PumpUntil(Function() p.HasExited, 10000)
        PumpUntil(Function() False, 300)
    End Sub
End Module
