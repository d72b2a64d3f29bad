''' <summary>
''' Runs the form against the HIDDLLInterface module, whose device is plugged while the file at
''' Ui.Memory exists and whose records are that file's lines, time;pressure;altitude;speed;. Each
''' test writes or deletes that file, clicks the form's buttons and checks the button colour, the
''' status label, the output rows and the messages shown. Connecting, downloading and formatting are
''' refused when the device is absent, and connecting and downloading are also refused when the
''' boxes already hold rows.
''' </summary>
Public Class DeviceTests

    <Fact>
    Sub TheButtonFollowsThePlugAndConnectsOnlyWithEmptyBoxes()
        Ui.Run(Sub()
                   ' An empty file is enough to count as plugged, since only the file's existence
                   ' is checked.
                   File.WriteAllText(Ui.Memory, "")
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Assert.Equal(Color.Green, form.Button_Small_Altimeter.BackColor)
                   File.Delete(Ui.Memory)
                   ' Presence is checked once a second and the form is told only when it changes,
                   ' so the colour turns after the next check.
                   Ui.PumpUntil(Function() form.Button_Small_Altimeter.BackColor = Color.Brown)
                   File.WriteAllText(Ui.Memory, "")
                   Ui.PumpUntil(Function() form.Button_Small_Altimeter.BackColor = Color.Green)

                   form.Button_Small_Altimeter.PerformClick()
                   Assert.Equal("CONNECTED", form.Label_Status.Text)

                   form.Label_Status.Text = ""
                   Ui.OpenRows(form, {"0;0;101.3;PCON;PCON;"})
                   Ui.AnswerNext("OK")
                   form.Button_Small_Altimeter.PerformClick()
                   Assert.Equal({"INPUT AND/OR OUTPUT NOT EMPTY"}, Ui.Said.Skip(1))
                   Assert.Equal("", form.Label_Status.Text)
               End Sub)
    End Sub

    <Fact>
    Sub RealTimeAsksForARowAtOnceAndEveryFiveSecondsAndStopRewinds()
        Ui.Run(Sub()
                   File.WriteAllLines(Ui.Memory, {"7;101.3;PCON;PCON;", "8;100.3;PCON;PCON;"})
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   form.RadioButton_Real_Time.Checked = True
                   form.Button_Apply.PerformClick()
                   Ui.PumpUntil(Function() Ui.OutputRows(form).Length = 1)
                   ' Real-time reads use command 1, which puts NOW in the record's time field
                   ' before answering.
                   Assert.StartsWith("NOW;101.3;PCON;PCON;", form.TextBox_Input.Text)
                   Ui.PumpUntil(Function() Ui.OutputRows(form).Length = 2, 7)

                   ' NOW in the time field: the wall clock is shown and speed takes the fixed 5 s step.
                   Dim rows As String()() = Ui.OutputRows(form).Select(Function(l) l.Split(";"c)).ToArray()
                   Assert.Equal({"0", "101.3", "0", "0"}, {rows(0)(0), rows(0)(2), rows(0)(3), rows(0)(4)})
                   ' 84.47 is the height from 101.3 to 100.3 kPa measured from the first row, and
                   ' 8.45 is 84.47 over 10, twice the 5 s step, the same ratio as 84.47 over twice
                   ' 0.5 s in the download test.
                   Assert.Equal({"1", "100.3", "84.47", "8.45"}, {rows(1)(0), rows(1)(2), rows(1)(3), rows(1)(4)})
                   Assert.Matches("^\d\d:\d\d:\d\d$", rows(1)(1))
                   ' The log's first line is the start stamp written on load, as FormTests checks;
                   ' every line after it is an output row.
                   Assert.Equal(Ui.OutputRows(form), File.ReadAllLines("temp.log").Skip(1))

                   form.Button_Apply.PerformClick()
                   Assert.Equal("APPLY", form.Button_Apply.Text)
                   Assert.False(form.Timer1.Enabled)
                   form.Button_Apply.PerformClick()
                   Ui.PumpUntil(Function() Ui.OutputRows(form).Length = 3)
                   ' The module goes back to record 0 only on command 9 or a new plug, so this row
                   ' is 101.3 only if stopping rewinds the device.
                   Assert.Equal("101.3", Ui.OutputRows(form)(2).Split(";"c)(2))
                   form.Button_Apply.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Sub DownloadReadsTheWholeMemoryAndReportsCompletion()
        Ui.Run(Sub()
                   File.WriteAllLines(Ui.Memory, {"0;101.3;PCON;PCON;", "0.5;100.3;PCON;PCON;", "1;100.3;20;3;"})
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   form.RadioButton_DL_Data.Checked = True
                   form.Button_Apply.PerformClick()

                   Dim rows As String() = Ui.OutputRows(form)
                   ' Records cycle through 8192 and read as 0;0;0;0; past the file's three lines,
                   ' so from row 3 on the rows are zeros, up to row 8190.
                   Assert.Equal(8191, rows.Length)
                   ' Row 2 keeps the altitude 20 and speed 3 given in its record; only PCON fields
                   ' are computed.
                   Assert.Equal({"0;0;101.3;0;0;", "1;0.5;100.3;84.47;84.47;", "2;1;100.3;20;3;", "3;0;0;0;0;"}, rows.Take(4))
                   Assert.StartsWith("8190;", rows.Last())
                   Assert.Equal("DL COMPLETE", form.Label_Status.Text)
                   Assert.Equal(0, form.ProgressBar1.Value)
                   Assert.True(form.Button_Plot.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub DownloadIsRefusedOverExistingData()
        Ui.Run(Sub()
                   File.WriteAllLines(Ui.Memory, {"0;99.0;PCON;PCON;"})
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, {"0;0;101.3;PCON;PCON;"})
                   form.RadioButton_DL_Data.Checked = True
                   Ui.AnswerNext("OK")
                   form.Button_Apply.PerformClick()
                   Ui.Pump(300)
                   Assert.Equal("INPUT AND/OR OUTPUT NOT EMPTY", Ui.Said.Last())
                   ' The refused download added nothing to the opened row.
                   Assert.Single(Ui.OutputRows(form))
               End Sub)
    End Sub

    <Fact>
    Sub FormatErasesTheMemoryOnlyAfterOk()
        Ui.Run(Sub()
                   File.WriteAllLines(Ui.Memory, {"0;99.0;PCON;PCON;"})
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   form.RadioButton_Format.Checked = True
                   Ui.AnswerNext("Cancel")
                   form.Button_Apply.PerformClick()
                   ' Cancel leaves the file as it was; only OK sends command 3, which empties it.
                   Assert.NotEqual(0, New FileInfo(Ui.Memory).Length)
                   Assert.Equal("", form.Label_Status.Text)

                   Ui.AnswerNext("OK")
                   form.Button_Apply.PerformClick()
                   Assert.Equal({"FORMAT MEMORY - ARE YOU SURE", "FORMAT MEMORY - ARE YOU SURE"}, Ui.Said)
                   Assert.Equal(0, New FileInfo(Ui.Memory).Length)
                   Assert.Equal("FORMAT COMPLETE", form.Label_Status.Text)
               End Sub)
    End Sub

    <Fact>
    Sub ClosingTheFormLetsGoOfTheDevice()
        Ui.Run(Sub()
                   File.WriteAllText(Ui.Memory, "")
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   form.Close()
                   File.Delete(Ui.Memory)
                   ' 1.5 s is longer than the one-second presence check, so a watcher still
                   ' running after Close would have turned the button brown.
                   Ui.Pump(1500)
                   Assert.Equal(Color.Green, form.Button_Small_Altimeter.BackColor)
               End Sub)
    End Sub

    <Fact>
    Sub WhenUnpluggedNothingConnectsOrAnswers()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   ' With no file, hidGetHandle gives 0 and no reports are ever queued.
                   Assert.Equal(Color.Brown, form.Button_Small_Altimeter.BackColor)
                   form.Button_Small_Altimeter.PerformClick()
                   Assert.Equal("", form.Label_Status.Text)
                   form.RadioButton_Real_Time.Checked = True
                   form.Button_Apply.PerformClick()
                   Ui.Pump(300)
                   Assert.Equal("", form.TextBox_Output.Text)
                   form.Button_Apply.PerformClick()

                   ' A download without answers ends after 5 s; past 15 s the test gives up.
                   Dim giveUp As New Timer With {.Interval = 15000, .Enabled = True}
                   AddHandler giveUp.Tick, Sub() Throw New TimeoutException("the download still waits")
                   form.RadioButton_DL_Data.Checked = True
                   form.Button_Apply.PerformClick()
                   giveUp.Dispose()
                   Assert.Equal("DL FAILED", form.Label_Status.Text)
                   Assert.True(form.Button_Apply.Enabled And form.Button_Plot.Enabled)

                   form.RadioButton_Format.Checked = True
                   Ui.AnswerNext("OK")
                   form.Button_Apply.PerformClick()
                   Assert.Equal("FORMAT FAILED", form.Label_Status.Text)
               End Sub)
    End Sub

    <Fact>
    Sub RowsAreCalibratedAndGetAltitudeAndSpeedFromTheirTimesUnlessGiven()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   form.TextBox_Kraw.Text = "1.002"
                   form.TextBox_Araw.Text = "0.5"
                   Ui.OpenRows(form, {"5;0;100;PCON;PCON;", "6;0.5;99;PCON;PCON;", "7;1.0;99;250;7;"})
                   ' Pressure is calibrated as raw × Kraw + Araw, 100 × 1.002 + 0.5 = 100.7 and 99
                   ' × 1.002 + 0.5 ≈ 99.7; rows are renumbered from 0 and the given 250 and 7
                   ' stay.
                   Assert.Equal({"0;0;100.7;0;0;", "1;0.5;99.7;84.97;84.97;", "2;1.0;99.7;250;7;"}, Ui.OutputRows(form))
               End Sub)
    End Sub

End Class
