''' <summary>
''' Checks the program's entry point, which opens the form and logs one stamped line, the save,
''' clear and open round trip of the output rows, and the reset, which empties the chart, the boxes
''' and the results only after Yes.
''' </summary>
Public Class FormTests

    <Fact>
    Sub TheProgramsOwnStartOpensTheFormAndItsLoadLogsTheStart()
        Ui.Run(Sub()
                   Dim status As String = Nothing
                   ' The entry point runs on this thread, so its form is found and closed from
                   ' this timer's tick, 300 ms later.
                   Dim closer As New Timer With {.Interval = 300, .Enabled = True}
                   AddHandler closer.Tick, Sub()
                                               closer.Stop()
                                               Dim form As GARVEVEL_APP = Application.OpenForms.OfType(Of GARVEVEL_APP).Single()
                                               status = form.Label_Status.Text
                                               form.Close()
                                           End Sub
                   Dim main As Reflection.MethodInfo = GetType(GARVEVEL_APP).Assembly.EntryPoint
                   ' The entry point may take a string array or nothing, so an empty array is
                   ' passed only when it takes one.
                   main.Invoke(Nothing, If(main.GetParameters().Length = 0, Nothing, {New String() {}}))
                   closer.Dispose()
                   Assert.Equal("", status)
                   Dim log As String() = File.ReadAllLines("temp.log")
                   Assert.Single(log)
                   Assert.StartsWith("'", log(0))
                   ' The log's only line is an apostrophe and the start time, read in en-US form,
                   ' within a minute of now.
                   Assert.True(Date.Now - Date.Parse(log(0).Substring(1), New Globalization.CultureInfo("en-US")) < TimeSpan.FromMinutes(1))
               End Sub)
    End Sub

    <Fact>
    Sub SaveWritesTheRowsThatClearEmptiesAndOpenReadsBack()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, {"4;0;101.3;PCON;PCON;", "5;0.5;100.3;20;1.5;"})
                   ' Opened rows are renumbered from 0, PCON in the first row becomes 0, and the
                   ' given 20 and 1.5 stay.
                   Dim rows As String() = {"0;0;101.3;0;0;", "1;0.5;100.3;20;1.5;"}
                   Dim saved As String = Path.Combine(Directory.GetCurrentDirectory(), "saved.txt")
                   Ui.AnswerNext("Save", saved)
                   form.Button_Save.PerformClick()
                   Dim lines As String() = File.ReadAllLines(saved)
                   Assert.Equal(rows, lines.Where(Function(l) Not l.StartsWith("'")))
                   ' Besides the rows, the saved file holds lines starting with an apostrophe, one
                   ' of them last.
                   Assert.StartsWith("'", lines.Last())

                   Ui.AnswerNext("Yes")
                   form.Button_Clear_Input_output.PerformClick()
                   Assert.Equal({"", ""}, {form.TextBox_Input.Text, form.TextBox_Output.Text})
                   Ui.AnswerNext("Open", saved)
                   form.Button_Open.PerformClick()
                   Assert.Equal(rows, Ui.OutputRows(form))
               End Sub)
    End Sub

    <Fact>
    Sub ResetEmptiesEverythingOnlyAfterYes()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, {"0;0;101.3;PCON;PCON;", "1;1;101.3;PCON;PCON;"})
                   form.CheckBox_Pressure.Checked = True
                   form.Button_Plot.PerformClick()
                   Ui.AnswerNext("No")
                   form.Button_Reset.PerformClick()
                   ' No keeps the plotted points.
                   Assert.Equal(2, form.Chart1.Series("PRESSURE").Points.Count)

                   Ui.AnswerNext("Yes")
                   form.Button_Reset.PerformClick()
                   Assert.Equal(0, form.Chart1.Series("PRESSURE").Points.Count)
                   Assert.Equal({"", ""}, {form.TextBox_Input.Text, form.TextBox_Output.Text})
                   Assert.False(form.RadioButton_Off_Line.Checked Or form.CheckBox_Pressure.Checked)
                   Assert.Equal("", Ui.Results(form))
                   Ui.OpenRows(form, {"7;0;99;PCON;PCON;"})
                   Assert.Equal("0;0;99;0;0;", form.TextBox_Output.Lines(0))
               End Sub)
    End Sub

End Class
