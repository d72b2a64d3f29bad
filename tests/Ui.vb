Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Every form of the tests lives on one thread, as in the program: its single-copy mutex is held
''' by that thread. Each test runs in a folder of its own, with the device's memory file there.
''' </summary>
Module Ui

    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private Worker As Thread
    Private ReadOnly Answers As New Queue(Of String())
    ''' <summary>The text of each dialog the tests answered, in order.</summary>
    Public ReadOnly Said As New List(Of String)
    Private WithEvents Answerer As System.Windows.Forms.Timer

    Public Memory As String

    Sub Run(ByVal body As Action)
        SyncLock Work
            If Worker Is Nothing Then
                Worker = New Thread(Sub()
                                        For Each item As Action In Work.GetConsumingEnumerable()
                                            item()
                                        Next
                                    End Sub) With {.IsBackground = True}
                Worker.SetApartmentState(ApartmentState.STA)
                Worker.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         Dim folder As String = Path.Combine(Path.GetTempPath(), "gardevio-" & Guid.NewGuid().ToString("N"))
                         Directory.CreateDirectory(folder)
                         Directory.SetCurrentDirectory(folder)
                         Memory = Path.Combine(folder, "memory.txt")
                         Environment.SetEnvironmentVariable("LED_ALTIMETER", Memory)
                         Answers.Clear()
                         Said.Clear()
                         If Answerer Is Nothing Then Answerer = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                             open.Close()
                             open.Dispose()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Function OpenForm() As GARVEVEL_APP
        Dim form As New GARVEVEL_APP
        form.Show()
        Pump(100)
        Return form
    End Function

    Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Sub PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Assert.True(condition(), "waited " & seconds & " s in vain")
    End Sub

    ''' <summary>The next dialog that opens is answered with this button, after the file name, if one is given, is typed.</summary>
    Sub AnswerNext(ByVal button As String, Optional ByVal fileName As String = Nothing)
        Answers.Enqueue({button, fileName})
    End Sub

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        If Answers.Count = 0 Then Exit Sub
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not TypeOf f Is GARVEVEL_APP AndAlso f.Visible)
        If dialog Is Nothing Then Exit Sub
        Dim answer As String() = Answers.Dequeue()
        Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Said.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
        Dim controls As List(Of Control) = dialog.Controls.Cast(Of Control).ToList()
        If answer(1) IsNot Nothing Then
            controls.First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = answer(1)
        End If
        CType(controls.First(Function(c) TypeOf c Is Button AndAlso c.Text = answer(0)), Button).PerformClick()
    End Sub

    ''' <summary>Clicks a check box as a user would: it toggles and raises MouseClick.</summary>
    Sub Click(ByVal box As CheckBox)
        box.Checked = Not box.Checked
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
    End Sub

    ''' <summary>Writes rows "counter;time;pressure;altitude;speed;" to a file and opens it with OPEN.</summary>
    Sub OpenRows(ByVal form As GARVEVEL_APP, ByVal rows As IEnumerable(Of String))
        Dim file As String = Path.Combine(Directory.GetCurrentDirectory(), "rows.txt")
        IO.File.WriteAllLines(file, {"'saved rows"}.Concat(rows))
        AnswerNext("Open", file)
        form.Button_Open.PerformClick()
    End Sub

    ''' <summary>A made flight in 0.5 s rows: 5 s flat, up 150 m in 6 s, then down at 6 m/s to the ground and flat.</summary>
    Function Flight(ByVal seconds As Double, Optional ByVal ground As Double = 0) As IEnumerable(Of String)
        Return Enumerable.Range(0, CInt(seconds * 2) + 1).Select(
            Function(row)
                Dim t As Double = row / 2
                Dim altitude As Double = If(t <= 5, 0, If(t <= 11, (t - 5) * 25, Math.Max(0, 150 - (t - 11) * 6)))
                Return String.Format(CultureInfo.InvariantCulture, "{0};{1};101.3;{2};0;", row, t, ground + altitude)
            End Function)
    End Function

    ''' <summary>The rows in the output box.</summary>
    Function OutputRows(ByVal form As GARVEVEL_APP) As String()
        Return form.TextBox_Output.Lines.Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>The visible result labels, R1 to R12, in order.</summary>
    Function Results(ByVal form As GARVEVEL_APP) As String
        Return String.Join(" ", From i In Enumerable.Range(1, 12)
                                Let label = CType(form.Controls("Label_R" & i), Label)
                                Where label.Visible Select label.Text)
    End Function

End Module
