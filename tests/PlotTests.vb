Imports System.Windows.Forms.DataVisualization.Charting

Public Class PlotTests

    ''' <summary>
    ''' Four rows indexed 0 to 3: pressures 100, 101, 102 and 101 kPa, altitudes 10 to 40 m and
    ''' speeds 1, 2, 4 and 3 m/s.
    ''' </summary>
    Private Shared ReadOnly Rows As String() = {"0;0;100;10;1;", "1;1;101;20;2;", "2;2;102;30;4;", "3;3;101;40;3;"}

    ''' <summary>
    ''' Y minimum, maximum and interval of one area, the three numbers that the limit assertions
    ''' compare.
    ''' </summary>
    Private Shared Function Limits(ByVal area As ChartArea) As Double()
        Return {area.AxisY.Minimum, area.AxisY.Maximum, area.AxisY.Interval}
    End Function

    Private Shared Function Shown(ByVal form As GARVEVEL_APP) As String()
        Return form.Chart1.ChartAreas.Where(Function(a) a.Visible).Select(Function(a) a.Name).ToArray()
    End Function

    <Fact>
    Sub RealTimePlotAddsEachRowToAllSeriesAndFollowsItsMinAndMax()
        Ui.Run(Sub()
                   File.WriteAllLines(Ui.Memory, {"1;101.3;PCON;PCON;", "2;100.3;PCON;PCON;", "3;100.8;PCON;PCON;"})
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   form.RadioButton_Real_Time.Checked = True
                   form.CheckBox_Pressure.Checked = True
                   form.Button_Apply.PerformClick()
                   Ui.PumpUntil(Function() form.TextBox_Output.Text <> "")
                   form.Button_Plot.PerformClick()
                   ' The second point needs the next five-second request after the first row.
                   Ui.PumpUntil(Function() form.Chart1.Series("PRESSURE").Points.Count = 2, 12)
                   form.Button_Apply.PerformClick()

                   ' Each live row goes into all three series, though only the PRESSURE area is
                   ' shown.
                   Assert.Equal({2, 2, 2}, form.Chart1.Series.Select(Function(s) s.Points.Count))
                   Assert.Equal({"PRESSURE"}, Shown(form))
                   ' Without Ymin and Ymax the limits are the data's scaled by 0.995 and 1.005,
                   ' rounded to two decimals, with a fifth of the range as interval: 100.3 × 0.995
                   ' ≈ 99.8, 100.8 × 1.005 ≈ 101.3 and 1.5 / 5 = 0.3; live results give the last
                   ' P, not an average.
                   Assert.Equal({99.8, 101.3, 0.3}, Limits(form.Chart1.ChartAreas("PRESSURE")))
                   Assert.Equal("P=100.8 KPa Pmin=100.3 KPa Pmax=100.8 KPa", Ui.Results(form))

                   ' CLEAR while the live plot runs.
                   form.Button_Apply.PerformClick()
                   Ui.PumpUntil(Function() Ui.OutputRows(form).Length = 4)
                   form.Button_Plot.PerformClick()
                   Ui.AnswerNext("Yes")
                   form.Button_Clear_Input_output.PerformClick()
                   Assert.Equal({"", ""}, {form.TextBox_Input.Text, form.TextBox_Output.Text})
                   form.Button_Apply.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Sub OffLinePlotsShowTheRangeWithItsAverageMinAndMax()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, Rows)
                   form.CheckBox_Pressure.Checked = True
                   form.Button_Plot.PerformClick()
                   Assert.Equal(4, form.Chart1.Series("PRESSURE").Points.Count)
                   ' The same rule off line: 100 × 0.995 = 99.5, 102 × 1.005 = 102.51 and (102.51
                   ' − 99.5) / 5 ≈ 0.6; the average of 100, 101, 102 and 101 is 101.
                   Assert.Equal({99.5, 102.51, 0.6}, Limits(form.Chart1.ChartAreas("PRESSURE")))
                   Assert.Equal("Pavg=101 KPa Pmin=100 KPa Pmax=102 KPa", Ui.Results(form))

                   form.CheckBox_Speed.Checked = True
                   form.TextBox_Ymin.Text = "0"
                   form.TextBox_Ymax.Text = "5"
                   form.Button_Plot.PerformClick()
                   ' Ticking SPEED unticks the other channels and only its series gets points,
                   ' while the typed Y limits 0 and 5 are kept as given, with a fifth of their
                   ' range, 1, as interval.
                   Assert.Equal({0, 0, 4}, form.Chart1.Series.Select(Function(s) s.Points.Count))
                   Assert.Equal({0.0, 5.0, 1.0}, Limits(form.Chart1.ChartAreas("SPEED")))
                   Assert.Equal("Vavg=2.5 m/sec Vmin=1 m/sec Vmax=4 m/sec", Ui.Results(form))

                   form.CheckBox_Altitude.Checked = True
                   form.TextBox_Ymin.Text = ""
                   form.TextBox_Ymax.Text = ""
                   ' X limits pick rows 1 to 2 by index, altitudes 20 and 30, which gives 19.9,
                   ' 30.15, (30.15 − 19.9) / 5 = 2.05 and an average of 25.
                   form.TextBox_Xmin.Text = "1"
                   form.TextBox_Xmax.Text = "2"
                   form.Button_Plot.PerformClick()
                   Assert.Equal({0, 2, 0}, form.Chart1.Series.Select(Function(s) s.Points.Count))
                   Assert.Equal({19.9, 30.15, 2.05}, Limits(form.Chart1.ChartAreas("ALTITUDE")))
                   Assert.Equal("ALavg=25 m ALmin=20 m ALmax=30 m", Ui.Results(form))
                   Assert.Equal({"ALTITUDE"}, Shown(form))
               End Sub)
    End Sub

    <Fact>
    Sub FlightAnalysisFindsLaunchApogeeAndLanding()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, Ui.Flight(40, 20))
                   form.CheckBox_Altitude.Checked = True
                   form.Button_Plot.PerformClick()
                   Assert.Equal("ALmax=150 m Tasc=6 sec Tdes=24.5 sec Xsp=10 ALvma=32.5 m Vasc=25 m/sec Vdes=6.12 m/sec Xep=71 " &
                                "Tvma=0.5 sec Vmas=25 m/sec Vmde=6 m/sec", Ui.Results(form))
                   ' Bound from one row before launch to three after landing: rows 9 to 74. The
                   ' axis reaches over the apogee, 170 m: 150 m above a launch at 20 m.
                   Assert.Equal(66, form.Chart1.Series("ALTITUDE").Points.Count)
                   ' The same scaling: 0 × 0.995 = 0, 170 × 1.005 = 170.85 and 170.85 / 5 = 34.17.
                   Assert.Equal({0, 170.85, 34.17}, Limits(form.Chart1.ChartAreas("ALTITUDE")))
                   Assert.Equal({"ALTITUDE"}, Shown(form))
               End Sub)
    End Sub

    <Fact>
    Sub GridBoxesSwitchEveryAreaAndOneChannelBoxIsTickedAtATime()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Dim boxes As CheckBox() = {form.CheckBox_X_MagorGrid, form.CheckBox_X_MinorGrid, form.CheckBox_Y_MagorGrid, form.CheckBox_Y_MinorGrid}
                   Dim grids As Func(Of ChartArea, Grid)() = {Function(a) a.AxisX.MajorGrid, Function(a) a.AxisX.MinorGrid, Function(a) a.AxisY.MajorGrid, Function(a) a.AxisY.MinorGrid}
                   For i As Integer = 0 To 3
                       Dim grid As Func(Of ChartArea, Grid) = grids(i)
                       For Each wanted As Boolean In {True, False}
                           Ui.Click(boxes(i))
                           ' Each click flips the box, and the grid of all three areas follows it.
                           Assert.Equal({wanted, wanted, wanted}, form.Chart1.ChartAreas.Select(Function(a) grid(a).Enabled))
                       Next
                   Next

                   form.RadioButton_Real_Time.Checked = True
                   form.CheckBox_Pressure.Checked = True
                   Assert.Equal({"PRESSURE"}, Shown(form))
                   form.CheckBox_Speed.Checked = True
                   ' In real-time mode only one channel box stays ticked, and the shown area
                   ' follows it.
                   Assert.Equal({False, False, True}, {form.CheckBox_Pressure.Checked, form.CheckBox_Altitude.Checked, form.CheckBox_Speed.Checked})
                   Assert.Equal({"SPEED"}, Shown(form))
               End Sub)
    End Sub

    <Fact>
    Sub LimitsArePaddedInwardForNegativeValuesSwappedWhenCrossedAndPulledApartWhenEqual()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, {"0;0;100;-10;0;", "1;1;100;-20;0;"})
                   form.CheckBox_Altitude.Checked = True
                   ' With an X limit given, the altitude plot is a plain range, not the launch and
                   ' landing analysis that the altitude plots without X limits run in these tests.
                   form.TextBox_Xmin.Text = "0"
                   form.Button_Plot.PerformClick()
                   ' Scaling negative values by 0.995 and 1.005 moves them inward: −20 × 0.995 =
                   ' −19.9, −10 × 1.005 = −10.05, and the interval is 9.85 / 5 = 1.97.
                   Assert.Equal({-19.9, -10.05, 1.97}, Limits(form.Chart1.ChartAreas("ALTITUDE")))

                   form.CheckBox_Speed.Checked = True
                   form.Button_Plot.PerformClick()
                   ' All speeds are 0, so scaling leaves equal limits, which are pulled 0.01 apart
                   ' each way; 0.02 / 5 rounded to two decimals makes the interval 0.
                   Assert.Equal({-0.01, 0.01, 0}, Limits(form.Chart1.ChartAreas("SPEED")))

                   form.CheckBox_Pressure.Checked = True
                   form.TextBox_Ymin.Text = "105"
                   form.TextBox_Ymax.Text = "95"
                   form.Button_Plot.PerformClick()
                   ' Typed limits in the wrong order are swapped, not padded: 95 to 105, with
                   ' interval 10 / 5 = 2.
                   Assert.Equal({95.0, 105.0, 2.0}, Limits(form.Chart1.ChartAreas("PRESSURE")))
               End Sub)
    End Sub

    <Fact>
    Sub TheXRangeIsClampedToTheRowsAndSwappedWhenReversed()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, Rows)
                   form.CheckBox_Pressure.Checked = True
                   form.TextBox_Xmin.Text = "-5"
                   form.TextBox_Xmax.Text = "99"
                   form.Button_Plot.PerformClick()
                   ' The X range −5 to 99 is clamped to rows 0 to 3, so all four points are
                   ' plotted.
                   Assert.Equal(4, form.Chart1.Series("PRESSURE").Points.Count)

                   form.TextBox_Xmin.Text = "3"
                   form.TextBox_Xmax.Text = "1"
                   form.Button_Plot.PerformClick()
                   ' 3 to 1 is swapped to rows 1 to 3, giving (101 + 102 + 101) / 3 ≈ 101.33.
                   Assert.Equal("Pavg=101.33 KPa Pmin=101 KPa Pmax=102 KPa", Ui.Results(form))

                   ' An Xmin past the last row, swapped with the clamped Xmax, stops at the last row.
                   form.TextBox_Xmin.Text = "9"
                   form.TextBox_Xmax.Text = ""
                   form.Button_Plot.PerformClick()
                   Assert.Equal("Pavg=101 KPa Pmin=101 KPa Pmax=101 KPa", Ui.Results(form))
               End Sub)
    End Sub

    <Fact>
    Sub FlightAnalysisWithoutALaunchSaysSoAndPlotsNothing()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   ' The altitude stays at 5 m over all ten rows, and the analysis reports that it
                   ' found no start.
                   Ui.OpenRows(form, Enumerable.Range(0, 10).Select(Function(i) i & ";" & i & ";100;5;0;"))
                   form.CheckBox_Altitude.Checked = True
                   Ui.AnswerNext("OK")
                   form.Button_Plot.PerformClick()
                   Assert.StartsWith("GARVEVEL_APP WAS UNABLE TO DETECT THE START POSITION", Ui.Said.Last())
                   Assert.Equal(0, form.Chart1.Series("ALTITUDE").Points.Count)
                   ' No area is left visible when the analysis stops.
                   Assert.Empty(Shown(form))
                   Assert.Equal("", Ui.Results(form))
               End Sub)
    End Sub

End Class
