' Drives an altimeter that reports over USB HID: it sends one-byte commands to the device, decodes
' each semicolon-separated text report into a row of counter, time, pressure, altitude and speed,
' and charts and summarizes those rows. Reports enter through OnRead, have their report byte
' stripped by PassBuffer and are decoded by PortDataReceived only while apply_button is 1;
' Button_Open_Click feeds saved text files through the same PortDataReceived path. Every decoded
' row goes to the DataTable dt and to TextBox_Output, whose TextChanged handler draws a live point
' once PLOT has set realtime to 1. PlotOffLine reads dt afterwards to draw one channel over a row
' range, and for altitude with no range given it finds launch, apogee and landing and reports
' flight times and speeds. Counters, baselines and axis ranges are form fields shared by these
' handlers, and Clear and Reset put them back to their start values.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.ComponentModel

Public Class GARVEVEL_APP
    
    Const VendorID1 As Integer = &H1771 'Vendor Identification Number for the device: 6017 or 1771
    Const ProductID1 As Integer = &H7EB 'Product Identification Number for the device: 2027 or 07EB
    ''' <summary>
    ''' The form-level handle is set by OnChanged; the callbacks take their own pHandle1 argument,
    ''' which hides this field inside them.
    ''' </summary>
    Dim pHandle1 As Integer   ' Variable to handle connection to Device #1 (obtained from hidOpen())

    'Specified buffer sizes must be at least 65 bytes (0-version of HID plus ID of the data byte).
    '64 is the max on the pic18F4550.
    '64 report + 1 0 version on byte + 1 Device ID byte
    Const BufferInSize As Integer = 64
    Const BufferOutSize As Integer = 64
    ''' <summary>
    ''' VB array bounds are inclusive, so BufferIn(64) and BufferOut(64) hold 65 bytes each, indices
    ''' 0 to 64. Index 0 is kept at 0 before every write and the one-byte command code goes in index
    ''' 1.
    ''' </summary>
    Dim BufferIn(BufferInSize) As Byte     ' Buffer for reading inbuffer
    Dim BufferOut(BufferOutSize) As Byte   ' Buffer for writing outbuffer

    ''' <summary>
    ''' Held for the life of the form; a second copy of the program fails to take it in
    ''' GARVEVEL_APP_Load and stops.
    ''' </summary>
    Dim objMutex As Mutex

    ''' <summary>
    ''' Two-column table of time and altitude for the rows of one detected flight; PlotOffLine
    ''' empties it, fills it and binds it to the ALTITUDE series.
    ''' </summary>
    Dim dt_ch3 As New DataTable
    ''' <summary>
    ''' One row per decoded report: CH0 sample counter, CH1 time, CH2 scaled pressure, CH3 altitude,
    ''' CH4 speed, all stored as text. PlotOffLine and the live plot read the cells by these column
    ''' positions.
    ''' </summary>
    Dim dt As New DataTable

    ''' <summary>
    ''' Reopened in append mode for each write to temp.log and closed right after, so no file handle
    ''' stays open between samples.
    ''' </summary>
    Dim sw As StreamWriter
    Dim saveFileDialog1 As New SaveFileDialog
    Dim OpenFileDialog1 As New OpenFileDialog
    ''' <summary>
    ''' Scale and offset for raw pressure: value = raw * kraw + araw, rounded to 2 places. Empty
    ''' boxes give 1 and 0, which leave the raw value as it is; raw 1000 with kraw 0.1 and araw 1.3
    ''' gives 101.3.
    ''' </summary>
    Dim kraw As Double
    Dim araw As Double
    ''' <summary>
    ''' Report text without its leading report byte; filled by PassBuffer for device reports or by
    ''' Button_Open_Click for file rows, and read by PortDataReceived.
    ''' </summary>
    Private TempBuffer(BufferInSize) As Byte
    ''' <summary>
    ''' Form-level loop counter used by several methods; the flight-analysis loops in PlotOffLine
    ''' declare a local i instead.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Fields of the current report after splitting on ";". PortDataReceived shifts them one place
    ''' right so CH(0) holds the counter and CH(1) to CH(4) hold time, pressure, altitude and speed.
    ''' </summary>
    Dim CH(5) As String
    Dim StringSeparators() As String = {";"}
    ''' <summary>
    ''' Scaled pressure of the first sample after start or a clear; altitudes computed from pressure
    ''' are relative to it, so the first row sits at 0 m.
    ''' </summary>
    Dim basic_pressure As Double
    Dim altitude_new As Double
    Dim altitude_old As Double
    Dim speed_new As Double
    ''' <summary>
    ''' time_new and time_old are the last two device times; their difference is the time step of a
    ''' computed speed.
    ''' </summary>
    Dim time_new As Double
    ''' <summary>
    ''' Number of rows decoded since start or the last clear; 0 marks the sample that sets
    ''' basic_pressure and receives speed 0.
    ''' </summary>
    Dim counter As Integer
    Dim time_old As Double
    Dim speed_old As Double
    ''' <summary>
    ''' Handshake flag: the download loop clears it before each request and waits until
    ''' PortDataReceived sets it to 1.
    ''' </summary>
    Dim DataReceived As Integer
    Dim line As String
    Dim ProgressCounter As Integer
    Dim SaveString As String
    Dim temp_string_array() As String
    ''' <summary>
    ''' 1 while a real-time run or a download is active; OnRead only decodes reports while it is 1.
    ''' </summary>
    Dim apply_button As Integer
    Dim ch2_calculated As Double
    ''' <summary>
    ''' Set to 1 by PLOT in real-time mode; TextBox_Output_TextChanged draws nothing while it is 0.
    ''' APPLY, STOP, Reset and an off-line PLOT set it back to 0.
    ''' </summary>
    Dim realtime As Integer
    Dim temp As Double
    ''' <summary>
    ''' 0 when the last report carried a time that parsed, 1 when speed must use the fixed 5 s step
    ''' instead.
    ''' </summary>
    Dim time_interval_device As Integer

    ''' <summary>
    ''' Flight summary values set by the altitude analysis in PlotOffLine: apogee height, ascent and
    ''' descent times and average and peak speeds.
    ''' </summary>
    Dim alt_max As Double
    Dim time_asc As Double
    Dim v_asc As Double
    Dim time_des As Double
    Dim v_des As Double
    Dim v_min As Double
    Dim v_max As Double

    ''' <summary>
    ''' Launch and landing as time values (x_*_value) and as row indices in dt (x_*_position), found
    ''' by the altitude analysis.
    ''' </summary>
    Dim x_start_value As Double
    Dim x_end_value As Double

    Dim x_start_position As Integer
    Dim x_end_position As Integer
    Dim y_basic_altitude As Double

    Dim x_apogee_position As Integer
    Dim x_apogee_value As Double

    Dim v_max_asc As Double
    Dim v_max_des As Double

    Dim velocity As Double
    Dim time_to_v_max_asc As Double
    Dim alt_v_max_asc As Double
    Dim x_value_v_max_asc As Double

    ''' <summary>
    ''' Scratch altitudes for the sliding windows of the altitude analysis.
    ''' </summary>
    Dim y1 As Double
    Dim y2 As Double
    Dim y3 As Double
    Dim y4 As Double
    Dim y5 As Double

    ''' <summary>
    ''' Inclusive row range of dt that PlotOffLine draws.
    ''' </summary>
    Dim x_min As Integer
    Dim x_max As Integer

    ''' <summary>
    ''' Off-line axis limits (no suffix) and data extremes and running sum (_abs suffix) for
    ''' pressure; the CH3 set below is altitude and the CH4 set is speed.
    ''' </summary>
    Dim CH2_y_max As Double
    Dim CH2_y_min As Double
    Dim CH2_y_max_abs As Double
    Dim CH2_y_min_abs As Double
    Dim CH2_y_avg_abs As Double

    Dim CH3_y_max As Double
    Dim CH3_y_min As Double
    Dim CH3_y_max_abs As Double
    Dim CH3_y_min_abs As Double
    Dim CH3_y_avg_abs As Double

    Dim CH4_y_max As Double
    Dim CH4_y_min As Double
    Dim CH4_y_max_abs As Double
    Dim CH4_y_min_abs As Double
    Dim CH4_y_avg_abs As Double

    'CH2 PRESSURE REAL TIME
    Dim CH2_live_y_max As Double
    ''' <summary>
    ''' Live counterparts: the _abs values are the extremes seen since the last clear and the plain
    ''' values are the axis limits with a 0.5% margin; they start at plus and minus 1e10 so the
    ''' first sample replaces them.
    ''' </summary>
    Dim CH2_live_y_min As Double
    Dim CH2_live_y_max_abs As Double
    Dim CH2_live_y_min_abs As Double

    Dim CH3_live_y_max As Double
    Dim CH3_live_y_min As Double
    Dim CH3_live_y_max_abs As Double
    Dim CH3_live_y_min_abs As Double

    Dim CH4_live_y_max As Double
    Dim CH4_live_y_min As Double
    Dim CH4_live_y_max_abs As Double
    Dim CH4_live_y_min_abs As Double

    ''' <summary>
    ''' Runs once at start: refuses a second copy of the program, fixes number formats, connects to
    ''' the HID layer, builds the table columns, reads the scaling boxes and writes a start marker
    ''' to temp.log.
    ''' </summary>
    Private Sub GARVEVEL_APP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'CODE TO MAKE SURE THAT ONLY ONE COPY OF THE APP IS RUNNING
        objMutex = New Mutex(False, "MyApplicationName") 'set unique name here  
        ' WaitOne(0) returns at once; False means another process already holds the named mutex,
        ' so this copy releases its handle, shows a message and End stops it straight away.
        If Not objMutex.WaitOne(0, False) Then
            objMutex.Close()
            objMutex = Nothing
            MessageBox.Show("Another instance is already running!")
            End
        End If

        ' With en-US, Double.Parse, CDbl and ToString use "." as the decimal mark whatever the
        ' system locale, so parsed text and written files keep one number format.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

        ' Hands the form to the HID layer; GARVEVEL_APP_FormClosed disconnects it again.
        HIDDLLInterface.ConnectToHID(Me)


        dt.Columns.Add("CH0")
        dt.Columns.Add("CH1")
        dt.Columns.Add("CH2")
        dt.Columns.Add("CH3")
        dt.Columns.Add("CH4")
        dt_ch3.Columns.Add("X")
        dt_ch3.Columns.Add("Y")
        ' Empty boxes give the neutral scaling raw * 1 + 0; PortDataReceived reads both boxes
        ' again for every sample, so these start values only matter until the first report.
        If TextBox_Araw.Text = "" Then
            araw = 0
        Else
            araw = CDbl(TextBox_Araw.Text)
        End If

        If TextBox_Kraw.Text = "" Then
            kraw = 1
        Else
            kraw = CDbl(TextBox_Kraw.Text)
        End If
        counter = 0
        Label_Status.Text = ""
        HideLabels()

        ' Sentinels far outside any reading, so the first live sample becomes both the minimum and
        ' the maximum of each channel.
        CH2_live_y_min = 10000000000.0
        CH2_live_y_max = -10000000000.0
        CH2_live_y_min_abs = 10000000000.0
        CH2_live_y_max_abs = -10000000000.0

        CH3_live_y_min = 10000000000.0
        CH3_live_y_max = -10000000000.0
        CH3_live_y_min_abs = 10000000000.0
        CH3_live_y_max_abs = -10000000000.0

        CH4_live_y_min = 10000000000.0
        CH4_live_y_max = -10000000000.0
        CH4_live_y_min_abs = 10000000000.0
        CH4_live_y_max_abs = -10000000000.0

        Try

            ' The start line begins with an apostrophe, the mark that Button_Open_Click skips, and
            ' is appended to temp.log in the working folder.
            sw = My.Computer.FileSystem.OpenTextFileWriter(Directory.GetCurrentDirectory() & "\temp.log", True)
            sw.WriteLine("'" & Format(Now, "General Date"))

            sw.Close()
        Catch ex As Exception
            MsgBox("THE temp.log FILE CAN NOT BE OPENED." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "TEMP.LOG")

        End Try



    End Sub

    ''' <summary>
    ''' Releases the HID connection when the form closes.
    ''' </summary>
    Private Sub GARVEVEL_APP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        HIDDLLInterface.DisconnectFromHID()
    End Sub

    ''' <summary>
    ''' Turns the altimeter button green only when the plugged device has both the expected vendor
    ''' and product ID; Button_Small_Altimeter_Click acts only while the button is green. VB And
    ''' evaluates both ID calls even when the first one fails.
    ''' </summary>
    Sub OnPlugged(ByVal pHandle1 As Integer)
        'If device is plugged in
        BufferIn(0) = &H0

        'Check to see that it's the correct device before attempting to add to list
        If HIDDLLInterface.hidGetVendorID(pHandle1) = VendorID1 And HIDDLLInterface.hidGetProductID(pHandle1) = ProductID1 Then Button_Small_Altimeter.BackColor = Color.Green

    End Sub


    ''' <summary>
    ''' For the matching device, read notifications are turned off on the handle found by ID and the
    ''' button turns brown, which Button_Small_Altimeter_Click does not act on.
    ''' </summary>
    Sub OnUnplugged(ByVal pHandle1 As Integer)
        '  If device is unplugged
        If HIDDLLInterface.hidGetVendorID(pHandle1) = VendorID1 And HIDDLLInterface.hidGetProductID(pHandle1) = ProductID1 Then
            HIDDLLInterface.hidSetReadNotify(HIDDLLInterface.hidGetHandle(VendorID1, ProductID1), False)
            Button_Small_Altimeter.BackColor = Color.Brown
        End If
    End Sub

    ''' <summary>
    ''' Looks the device up by its IDs, keeps the handle in the form field and turns read
    ''' notifications on for it, so reports reach OnRead.
    ''' </summary>
    Sub OnChanged()
        'New in this version
        'Set the read notify earlier.
        pHandle1 = HIDDLLInterface.hidGetHandle(VendorID1, ProductID1)
        HIDDLLInterface.hidSetReadNotify(HIDDLLInterface.hidGetHandle(VendorID1, ProductID1), True)
    End Sub

    'This is the OnRead calls from the dll
    Sub OnRead(ByVal pHandle1 As Integer)
        ' A successful read fills BufferIn from index 0 and PassBuffer strips the report byte.
        ' Decoding depends on apply_button, so reports arriving outside a real-time run or a
        ' download are read but not added to dt.
        If HIDDLLInterface.hidRead(pHandle1, BufferIn(0)) Then PassBuffer()

        If apply_button = 1 Then
            PortDataReceived()
        End If

    End Sub


    ''' <summary>
    ''' Hides all twelve result labels; callers then show only the ones they have filled.
    ''' </summary>
    Public Sub HideLabels()
        Label_R1.Visible = False
        Label_R2.Visible = False
        Label_R3.Visible = False
        Label_R4.Visible = False
        Label_R5.Visible = False
        Label_R6.Visible = False
        Label_R7.Visible = False
        Label_R8.Visible = False
        Label_R9.Visible = False
        Label_R10.Visible = False
        Label_R11.Visible = False
        Label_R12.Visible = False

    End Sub
    ''' <summary>
    ''' Copies BufferIn(1..64) to TempBuffer(0..63), dropping the report byte. ReDim first recreates
    ''' TempBuffer at 65 zero bytes, which restores its size after Button_Open_Click has put a line
    ''' of another length there and keeps the last byte at 0.
    ''' </summary>
    Public Sub PassBuffer()
        ReDim TempBuffer(UBound(BufferIn))

        For i = 1 To UBound(BufferIn) Step 1

            TempBuffer(i - 1) = BufferIn(i)

        Next

    End Sub

    ''' <summary>
    ''' Decodes one report held in TempBuffer into a row of dt and a line of TextBox_Output. The
    ''' text needs at least four ";" separators; its fields are time (or NOW), raw pressure,
    ''' altitude (or PCON) and speed (or PCON), and anything after the fourth separator is not used.
    ''' The last step sets DataReceived for the download loop.
    ''' </summary>
    Public Sub PortDataReceived()
        ' The raw text goes to TextBox_Input unchanged, including the NUL characters that the zero
        ' bytes at the end of the buffer decode to.
        TextBox_Input.AppendText(System.Text.Encoding.ASCII.GetString(TempBuffer))
        line = System.Text.Encoding.ASCII.GetString(TempBuffer)

        CH = line.Split(StringSeparators, StringSplitOptions.None)

        ' The scaling boxes are read for every sample, so a change applies from the next row on;
        ' the text must be a number in the en-US form.
        If TextBox_Kraw.Text <> "" Then
            kraw = CDbl(TextBox_Kraw.Text)
        Else
            kraw = 1
        End If

        If TextBox_Araw.Text <> "" Then
            araw = CDbl(TextBox_Araw.Text)
        Else
            araw = 0
        End If

        ' Moves the fields one place right to free CH(0) for the counter: device text
        ' "T;P;PCON;PCON;" becomes counter, T, P, PCON, PCON.
        For i = 4 To 1 Step -1
            CH(i) = CH(i - 1)
        Next
        CH(0) = counter.ToString

        ' The first sample starts altitude, speed and time at 0; basic_pressure is set again below
        ' from the scaled value, which is the one altitudes are computed from.
        If counter = 0 Then
            basic_pressure = Double.Parse(CH(2))
            altitude_new = 0.0
            speed_new = 0.0
            time_new = 0.0
        End If

        If counter <> 0 Then
            If CH(1) <> "NOW" Then
                ' A time that parses moves time_old and time_new on. A time that fails to parse
                ' still copies time_new into time_old, keeps time_new and selects the fixed 5 s
                ' step.
                Try
                    time_old = time_new
                    time_interval_device = 0
                    time_new = Double.Parse(CH(1))

                Catch ex As Exception
                    time_interval_device = 1
                End Try
            End If
        End If

        ' NOW marks a sample without a time of its own: the PC clock time is stored in its place,
        ' and speed uses the fixed 5 s step, the same interval Timer1 uses to ask for samples.
        If CH(1) = "NOW" Then
            CH(1) = Now.ToString("HH:mm:ss")
            time_interval_device = 1
        End If


        ' Rounded to 2 places before storing; dt keeps only the scaled value, not the raw one.
        ch2_calculated = Math.Round(Double.Parse(CH(2)) * kraw + araw, 2)
        CH(2) = ch2_calculated.ToString


        If counter = 0 Then
            basic_pressure = Double.Parse(CH(2))
        End If

        ' When CH(3) is PCON, altitude is computed from pressure relative to basic_pressure: equal
        ' pressure gives 0 m, and a pressure 1% below the baseline (ratio 0.99) gives
        ' (0.99^0.19026 - 1) * -44792.3, about 85.57 m. Any other text is parsed as an altitude
        ' already given.
        If CH(3) = "PCON" Then
            altitude_old = altitude_new
            altitude_new = (((Double.Parse(CH(2)) / basic_pressure) ^ 0.190263236508484) - 1) * (-44792.3076923077)
            CH(3) = Math.Round(altitude_new, 2).ToString
        Else
            altitude_old = altitude_new
            altitude_new = Double.Parse(CH(3))
        End If

        ' PCON speed is the absolute altitude change per time step, averaged with the previous
        ' speed to smooth it. With the 5 s step, altitude 0 to 10 m gives 2 m/s, averaged with a
        ' previous 0 gives 1; then 10 to 25 m gives 3, averaged with 1 gives 2.
        If CH(4) = "PCON" Then
            If counter = 0 Then
                CH(4) = "0"
            Else
                ' Device times give the step here; two equal times make the step 0, and Double
                ' division then yields Infinity or NaN instead of an exception.
                If time_interval_device = 0 Then
                    speed_old = speed_new
                    speed_new = Math.Abs((altitude_new - altitude_old) / (time_new - time_old))
                    speed_new = (speed_new + speed_old) / 2
                    CH(4) = Math.Abs(Math.Round(speed_new, 2)).ToString
                End If
                If time_interval_device = 1 Then
                    speed_old = speed_new
                    speed_new = Math.Abs((altitude_new - altitude_old) / 5)
                    speed_new = (speed_new + speed_old) / 2
                    CH(4) = Math.Abs(Math.Round(speed_new, 2)).ToString
                End If
            End If
        Else
            ' A speed given by the device is taken as it is and becomes speed_old for the next
            ' PCON step.
            speed_old = speed_new
            speed_new = Double.Parse(CH(4))
        End If

        ' The columns were added without a type, so every cell holds a string. Later comparisons
        ' with Double values convert them back using the en-US culture set in GARVEVEL_APP_Load.
        dt.Rows.Add(CH(0), CH(1), CH(2), CH(3), CH(4))

        ' Appending fires TextBox_Output_TextChanged, which draws this row when live plotting is
        ' on. The layout counter;time;pressure;altitude;speed; is the one Button_Save_Click writes
        ' out and Button_Open_Click reads back.
        TextBox_Output.AppendText(dt.Rows(dt.Rows.Count - 1).Item(0).ToString & ";" & _
                                  dt.Rows(dt.Rows.Count - 1).Item(1).ToString & ";" & _
                                  dt.Rows(dt.Rows.Count - 1).Item(2).ToString & ";" & _
                                  dt.Rows(dt.Rows.Count - 1).Item(3).ToString & ";" & _
                                  dt.Rows(dt.Rows.Count - 1).Item(4).ToString & ";" & Environment.NewLine)

        'LOG DATA IN REAL TIME
        If RadioButton_Real_Time.Checked = True Then
            ' In real-time mode each row is also appended to temp.log in the same layout, opening
            ' and closing the file per sample; a failure only shows a message, and the row stays
            ' in dt.
            Try
                sw = My.Computer.FileSystem.OpenTextFileWriter(Directory.GetCurrentDirectory() & "\temp.log", True)
                sw.WriteLine(dt.Rows(dt.Rows.Count - 1).Item(0).ToString & ";" & _
                                          dt.Rows(dt.Rows.Count - 1).Item(1).ToString & ";" & _
                                          dt.Rows(dt.Rows.Count - 1).Item(2).ToString & ";" & _
                                          dt.Rows(dt.Rows.Count - 1).Item(3).ToString & ";" & _
                                          dt.Rows(dt.Rows.Count - 1).Item(4).ToString & ";")

                sw.Close()
            Catch ex As Exception
                MsgBox("THE temp.log FILE CAN NOT BE OPENED.", MsgBoxStyle.OkOnly, "TEMP.LOG")

            End Try
        End If

        ' If a parse above throws, neither of these lines runs: counter stays where it was and the
        ' download loop goes on waiting for DataReceived.
        counter = counter + 1
        DataReceived = 1
    End Sub

    ''' <summary>
    ''' Only prepares the chart area of the ticked channel: visibility, automatic intervals, grids,
    ''' cursor and scroll bars. Points are added by TextBox_Output_TextChanged as samples arrive.
    ''' Both grids are switched on here whatever the grid boxes show.
    ''' </summary>
    Public Sub PlotRealTime()
        If CheckBox_Pressure.Checked = True Then

            Chart1.ChartAreas("SPEED").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = False
            Chart1.ChartAreas("PRESSURE").Visible = True

            Chart1.ChartAreas("PRESSURE").AxisX.IntervalAutoMode = True
            Chart1.ChartAreas("PRESSURE").AxisX.MajorGrid.Enabled = True
            Chart1.ChartAreas("PRESSURE").AxisX.MinorGrid.Enabled = True

            Chart1.ChartAreas("PRESSURE").AxisY.IntervalAutoMode = True
            Chart1.ChartAreas("PRESSURE").AxisY.MajorGrid.Enabled = True
            Chart1.ChartAreas("PRESSURE").AxisY.MinorGrid.Enabled = True

            Chart1.ChartAreas("PRESSURE").AxisY.LabelStyle.Enabled = True
            Chart1.ChartAreas("PRESSURE").CursorX.IsUserEnabled = True
            Chart1.ChartAreas("PRESSURE").CursorX.IsUserSelectionEnabled = True
            Chart1.ChartAreas("PRESSURE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
            Chart1.ChartAreas("PRESSURE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

        End If
        If CheckBox_Altitude.Checked = True Then

            Chart1.ChartAreas("SPEED").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = True
            Chart1.ChartAreas("PRESSURE").Visible = False

            Chart1.ChartAreas("ALTITUDE").AxisX.IntervalAutoMode = True
            Chart1.ChartAreas("ALTITUDE").AxisX.MajorGrid.Enabled = True
            Chart1.ChartAreas("ALTITUDE").AxisX.MinorGrid.Enabled = True

            Chart1.ChartAreas("ALTITUDE").AxisY.IntervalAutoMode = True
            Chart1.ChartAreas("ALTITUDE").AxisY.MajorGrid.Enabled = True
            Chart1.ChartAreas("ALTITUDE").AxisY.MinorGrid.Enabled = True

            Chart1.ChartAreas("ALTITUDE").AxisY.LabelStyle.Enabled = True
            Chart1.ChartAreas("ALTITUDE").CursorX.IsUserEnabled = True
            Chart1.ChartAreas("ALTITUDE").CursorX.IsUserSelectionEnabled = True
            Chart1.ChartAreas("ALTITUDE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
            Chart1.ChartAreas("ALTITUDE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

        End If

        If CheckBox_Speed.Checked = True Then

            Chart1.ChartAreas("PRESSURE").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = False
            Chart1.ChartAreas("SPEED").Visible = True

            Chart1.ChartAreas("SPEED").AxisX.IntervalAutoMode = True
            Chart1.ChartAreas("SPEED").AxisX.MajorGrid.Enabled = True
            Chart1.ChartAreas("SPEED").AxisX.MinorGrid.Enabled = True

            Chart1.ChartAreas("SPEED").AxisY.IntervalAutoMode = True
            Chart1.ChartAreas("SPEED").AxisY.MajorGrid.Enabled = True
            Chart1.ChartAreas("SPEED").AxisY.MinorGrid.Enabled = True

            Chart1.ChartAreas("SPEED").AxisY.LabelStyle.Enabled = True
            Chart1.ChartAreas("SPEED").CursorX.IsUserEnabled = True
            Chart1.ChartAreas("SPEED").CursorX.IsUserSelectionEnabled = True
            Chart1.ChartAreas("SPEED").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
            Chart1.ChartAreas("SPEED").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

        End If
    End Sub

    Private Sub TextBox_Output_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Output.TextChanged

        ' Live plotting runs only in real-time mode, with one channel box ticked, after PLOT has
        ' set realtime = 1 and while dt has a row to draw (Clear empties dt before the box). All
        ' three series get the new point on every sample, not just the visible one, so switching
        ' channel shows the whole run since PLOT.
        If RadioButton_Real_Time.Checked = True And (CheckBox_Altitude.Checked = True Or CheckBox_Pressure.Checked = True Or CheckBox_Speed.Checked = True) And realtime = 1 And dt.Rows.Count > 0 Then

            'CH2 PRESSURE SECTION
            If TextBox_Ymin.Text <> "" Then
                ' One Ymin entry fixes the lower axis limit for all three channels alike.
                CH2_live_y_min = CDbl(TextBox_Ymin.Text)
            Else
                ' Without an entry, the limit is the lowest value seen so far less 0.5% of it: a
                ' lowest pressure of 101.30 gives 100.7935, shown as 100.79. The text cell is
                ' converted for the comparison.
                If dt.Rows(dt.Rows.Count - 1).Item(2) < CH2_live_y_min_abs Then
                    CH2_live_y_min_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(2))
                    CH2_live_y_min = CH2_live_y_min_abs
                    If CH2_live_y_min > 0 Then
                        CH2_live_y_min = CH2_live_y_min - Math.Abs(CH2_live_y_min * 0.005)
                    Else
                        CH2_live_y_min = CH2_live_y_min + Math.Abs(CH2_live_y_min * 0.005)
                    End If

                Else
                    CH2_live_y_min = CH2_live_y_min_abs
                    If CH2_live_y_min > 0 Then
                        CH2_live_y_min = CH2_live_y_min - Math.Abs(CH2_live_y_min * 0.005)
                    Else
                        CH2_live_y_min = CH2_live_y_min + Math.Abs(CH2_live_y_min * 0.005)
                    End If
                End If
            End If

            ' The upper limit mirrors this: a highest value of 102.00 gives 102.51, so together
            ' with the minimum above the Y interval is (102.51 - 100.7935) / 5 = 0.34 after
            ' rounding.
            If TextBox_Ymax.Text <> "" Then
                CH2_live_y_max = CDbl(TextBox_Ymax.Text)
            Else
                If dt.Rows(dt.Rows.Count - 1).Item(2) > CH2_live_y_max_abs Then
                    CH2_live_y_max_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(2))
                    CH2_live_y_max = CH2_live_y_max_abs
                    If CH2_live_y_max > 0 Then
                        CH2_live_y_max = CH2_live_y_max + Math.Abs(CH2_live_y_max * 0.005)
                    Else
                        CH2_live_y_max = CH2_live_y_max - Math.Abs(CH2_live_y_max * 0.005)
                    End If

                Else
                    CH2_live_y_max = CH2_live_y_max_abs
                    If CH2_live_y_max > 0 Then
                        CH2_live_y_max = CH2_live_y_max + Math.Abs(CH2_live_y_max * 0.005)
                    Else
                        CH2_live_y_max = CH2_live_y_max - Math.Abs(CH2_live_y_max * 0.005)
                    End If
                End If
            End If

            ' Reversed limits, as from a Ymin entry above the Ymax entry, are swapped.
            If CH2_live_y_min > CH2_live_y_max Then
                temp = CH2_live_y_max
                CH2_live_y_max = CH2_live_y_min
                CH2_live_y_min = temp
            End If
            ' Equal limits, as when both boxes hold the same value or the only sample so far is 0,
            ' are pushed 0.01 apart, so the axis spans 0.02 instead of nothing.
            If CH2_live_y_min = CH2_live_y_max Then
                CH2_live_y_min = CH2_live_y_min - 0.01
                CH2_live_y_max = CH2_live_y_max + 0.01
                Chart1.ChartAreas("PRESSURE").AxisY.Interval = Math.Round((CH2_live_y_max - CH2_live_y_min) / 5, 2)
            Else
                Chart1.ChartAreas("PRESSURE").AxisY.Interval = Math.Round((CH2_live_y_max - CH2_live_y_min) / 5, 2)
            End If

            ' Extremes are tracked here as well, so Pmin and Pmax stay true to the data while the
            ' Y boxes override the axis.
            If dt.Rows(dt.Rows.Count - 1).Item(2) < CH2_live_y_min_abs Then
                CH2_live_y_min_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(2))
            End If

            'Track max 
            If dt.Rows(dt.Rows.Count - 1).Item(2) > CH2_live_y_max_abs Then
                CH2_live_y_max_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(2))
            End If


            'FORMAT VARIABLES REAL TIME CH2 PRESSURE
            If CheckBox_Pressure.Checked = True Then
                Label_R1.Text = "P=" & dt.Rows(dt.Rows.Count - 1).Item(2).ToString & " KPa"
                Label_R5.Text = "Pmin=" & CH2_live_y_min_abs.ToString & " KPa"
                Label_R9.Text = "Pmax=" & CH2_live_y_max_abs.ToString & " KPa"
                HideLabels()
                Label_R1.Visible = True
                Label_R5.Visible = True
                Label_R9.Visible = True

                Chart1.ChartAreas("SPEED").Visible = False
                Chart1.ChartAreas("ALTITUDE").Visible = False
                Chart1.ChartAreas("PRESSURE").Visible = True

                Chart1.ChartAreas("PRESSURE").AxisY.LabelStyle.Enabled = True
                Chart1.ChartAreas("PRESSURE").AxisX.IntervalAutoMode = True
                Chart1.ChartAreas("PRESSURE").CursorX.IsUserEnabled = True
                Chart1.ChartAreas("PRESSURE").CursorX.IsUserSelectionEnabled = True
                Chart1.ChartAreas("PRESSURE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                Chart1.ChartAreas("PRESSURE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
            End If

            Chart1.ChartAreas("PRESSURE").AxisY.Minimum = Math.Round(CH2_live_y_min, 2)
            Chart1.ChartAreas("PRESSURE").AxisY.Maximum = Math.Round(CH2_live_y_max, 2)

            ' X is the time text of the row, so the axis shows times as labels; the tooltip shows
            ' that label and the value.
            Chart1.Series("PRESSURE").Points.AddXY(dt.Rows(dt.Rows.Count - 1).Item(1), dt.Rows(dt.Rows.Count - 1).Item(2))
            Chart1.Series("PRESSURE").ToolTip = "#AXISLABEL : #VALY"


            'ALTITUDE SECTION

            If TextBox_Ymin.Text <> "" Then
                ' Altitude repeats the pressure steps on column 3 with its own live limits; the
                ' shared Y boxes apply here too.
                CH3_live_y_min = CDbl(TextBox_Ymin.Text)
            Else
                If dt.Rows(dt.Rows.Count - 1).Item(3) < CH3_live_y_min_abs Then
                    CH3_live_y_min_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(3))
                    CH3_live_y_min = CH3_live_y_min_abs
                    If CH3_live_y_min > 0 Then
                        CH3_live_y_min = CH3_live_y_min - Math.Abs(CH3_live_y_min * 0.005)
                    Else
                        CH3_live_y_min = CH3_live_y_min + Math.Abs(CH3_live_y_min * 0.005)
                    End If

                Else
                    CH3_live_y_min = CH3_live_y_min_abs
                    If CH3_live_y_min > 0 Then
                        CH3_live_y_min = CH3_live_y_min - Math.Abs(CH3_live_y_min * 0.005)
                    Else
                        CH3_live_y_min = CH3_live_y_min + Math.Abs(CH3_live_y_min * 0.005)
                    End If

                End If
            End If

            If TextBox_Ymax.Text <> "" Then
                CH3_live_y_max = CDbl(TextBox_Ymax.Text)
            Else
                If dt.Rows(dt.Rows.Count - 1).Item(3) > CH3_live_y_max_abs Then
                    CH3_live_y_max_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(3))
                    CH3_live_y_max = CH3_live_y_max_abs
                    If CH3_live_y_max > 0 Then
                        CH3_live_y_max = CH3_live_y_max + Math.Abs(CH3_live_y_max * 0.005)
                    Else
                        CH3_live_y_max = CH3_live_y_max - Math.Abs(CH3_live_y_max * 0.005)
                    End If

                Else
                    CH3_live_y_max = CH3_live_y_max_abs
                    If CH3_live_y_max > 0 Then
                        CH3_live_y_max = CH3_live_y_max + Math.Abs(CH3_live_y_max * 0.005)
                    Else
                        CH3_live_y_max = CH3_live_y_max - Math.Abs(CH3_live_y_max * 0.005)
                    End If
                End If
            End If

            If CH3_live_y_min > CH3_live_y_max Then
                temp = CH3_live_y_max
                CH3_live_y_max = CH3_live_y_min
                CH3_live_y_min = temp
            End If
            If CH3_live_y_min = CH3_live_y_max Then
                CH3_live_y_min = CH3_live_y_min - 0.01
                CH3_live_y_max = CH3_live_y_max + 0.01
                Chart1.ChartAreas("ALTITUDE").AxisY.Interval = Math.Round((CH3_live_y_max - CH3_live_y_min) / 5, 2)
            Else
                Chart1.ChartAreas("ALTITUDE").AxisY.Interval = Math.Round((CH3_live_y_max - CH3_live_y_min) / 5, 2)
            End If

            If dt.Rows(dt.Rows.Count - 1).Item(3) < CH3_live_y_min_abs Then
                CH3_live_y_min_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(3))
            End If

            'Track max 
            If dt.Rows(dt.Rows.Count - 1).Item(3) > CH3_live_y_max_abs Then
                CH3_live_y_max_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(3))
            End If


            'FORMAT VARIABLES REAL TIME CH3 ALTITUDE
            If CheckBox_Altitude.Checked = True Then
                Label_R1.Text = "AL=" & dt.Rows(dt.Rows.Count - 1).Item(3).ToString & " m"
                Label_R5.Text = "ALmin=" & CH3_live_y_min_abs.ToString & " m"
                Label_R9.Text = "ALmax=" & CH3_live_y_max_abs.ToString & " m"
                HideLabels()
                Label_R1.Visible = True
                Label_R5.Visible = True
                Label_R9.Visible = True

                Chart1.ChartAreas("SPEED").Visible = False
                Chart1.ChartAreas("ALTITUDE").Visible = True
                Chart1.ChartAreas("PRESSURE").Visible = False

                Chart1.ChartAreas("ALTITUDE").AxisY.LabelStyle.Enabled = True
                Chart1.ChartAreas("ALTITUDE").AxisX.IntervalAutoMode = True
                Chart1.ChartAreas("ALTITUDE").CursorX.IsUserEnabled = True
                Chart1.ChartAreas("ALTITUDE").CursorX.IsUserSelectionEnabled = True
                Chart1.ChartAreas("ALTITUDE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                Chart1.ChartAreas("ALTITUDE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
            End If

            Chart1.ChartAreas("ALTITUDE").AxisY.Minimum = Math.Round(CH3_live_y_min, 2)
            Chart1.ChartAreas("ALTITUDE").AxisY.Maximum = Math.Round(CH3_live_y_max, 2)

            Chart1.Series("ALTITUDE").Points.AddXY(dt.Rows(dt.Rows.Count - 1).Item(1), dt.Rows(dt.Rows.Count - 1).Item(3))
            Chart1.Series("ALTITUDE").ToolTip = "#AXISLABEL : #VALY"

            'SPEED SECTION
            If TextBox_Ymin.Text <> "" Then
                ' Speed repeats the same steps on column 4 with its own live limits.
                CH4_live_y_min = CDbl(TextBox_Ymin.Text)
            Else
                If dt.Rows(dt.Rows.Count - 1).Item(4) < CH4_live_y_min_abs Then
                    CH4_live_y_min_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(4))
                    CH4_live_y_min = CH4_live_y_min_abs
                    If CH4_live_y_min > 0 Then
                        CH4_live_y_min = CH4_live_y_min - Math.Abs(CH4_live_y_min * 0.005)
                    Else
                        CH4_live_y_min = CH4_live_y_min + Math.Abs(CH4_live_y_min * 0.005)
                    End If

                Else
                    CH4_live_y_min = CH4_live_y_min_abs
                    If CH4_live_y_min > 0 Then
                        CH4_live_y_min = CH4_live_y_min - Math.Abs(CH4_live_y_min * 0.005)
                    Else
                        CH4_live_y_min = CH4_live_y_min + Math.Abs(CH4_live_y_min * 0.005)
                    End If

                End If
            End If

            If TextBox_Ymax.Text <> "" Then
                CH4_live_y_max = CDbl(TextBox_Ymax.Text)
            Else
                If dt.Rows(dt.Rows.Count - 1).Item(4) > CH4_live_y_max_abs Then
                    CH4_live_y_max_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(4))
                    CH4_live_y_max = CH4_live_y_max_abs
                    If CH4_live_y_max > 0 Then
                        CH4_live_y_max = CH4_live_y_max + Math.Abs(CH4_live_y_max * 0.005)
                    Else
                        CH4_live_y_max = CH4_live_y_max - Math.Abs(CH4_live_y_max * 0.005)
                    End If

                Else
                    CH4_live_y_max = CH4_live_y_max_abs
                    If CH4_live_y_max > 0 Then
                        CH4_live_y_max = CH4_live_y_max + Math.Abs(CH4_live_y_max * 0.005)
                    Else
                        CH4_live_y_max = CH4_live_y_max - Math.Abs(CH4_live_y_max * 0.005)
                    End If
                End If
            End If

            If CH4_live_y_min > CH4_live_y_max Then
                temp = CH4_live_y_max
                CH4_live_y_max = CH4_live_y_min
                CH4_live_y_min = temp
            End If
            If CH4_live_y_min = CH4_live_y_max Then
                CH4_live_y_min = CH4_live_y_min - 0.01
                CH4_live_y_max = CH4_live_y_max + 0.01
                Chart1.ChartAreas("SPEED").AxisY.Interval = Math.Round((CH4_live_y_max - CH4_live_y_min) / 5, 2)
            Else
                Chart1.ChartAreas("SPEED").AxisY.Interval = Math.Round((CH4_live_y_max - CH4_live_y_min) / 5, 2)
            End If

            If dt.Rows(dt.Rows.Count - 1).Item(4) < CH4_live_y_min_abs Then
                CH4_live_y_min_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(4))
            End If

            'Track max 
            If dt.Rows(dt.Rows.Count - 1).Item(4) > CH4_live_y_max_abs Then
                CH4_live_y_max_abs = CDbl(dt.Rows(dt.Rows.Count - 1).Item(4))
            End If


            'FORMAT VARIABLES REAL TIME CH4 SPEED
            If CheckBox_Speed.Checked = True Then
                Label_R1.Text = "V=" & dt.Rows(dt.Rows.Count - 1).Item(4).ToString & " m/sec"
                Label_R5.Text = "Vmin=" & CH4_live_y_min_abs.ToString & " m/sec"
                Label_R9.Text = "Vmax=" & CH4_live_y_max_abs.ToString & " m/sec"
                HideLabels()
                Label_R1.Visible = True
                Label_R5.Visible = True
                Label_R9.Visible = True

                Chart1.ChartAreas("PRESSURE").Visible = False
                Chart1.ChartAreas("ALTITUDE").Visible = False
                Chart1.ChartAreas("SPEED").Visible = True

                Chart1.ChartAreas("SPEED").AxisY.LabelStyle.Enabled = True
                Chart1.ChartAreas("SPEED").AxisX.IntervalAutoMode = True
                Chart1.ChartAreas("SPEED").CursorX.IsUserEnabled = True
                Chart1.ChartAreas("SPEED").CursorX.IsUserSelectionEnabled = True
                Chart1.ChartAreas("SPEED").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                Chart1.ChartAreas("SPEED").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
            End If

            Chart1.ChartAreas("SPEED").AxisY.Minimum = Math.Round(CH4_live_y_min, 2)
            Chart1.ChartAreas("SPEED").AxisY.Maximum = Math.Round(CH4_live_y_max, 2)
            Chart1.Series("SPEED").Points.AddXY(dt.Rows(dt.Rows.Count - 1).Item(1), dt.Rows(dt.Rows.Count - 1).Item(4))
            Chart1.Series("SPEED").ToolTip = "#AXISLABEL : #VALY"

        End If

    End Sub

    ''' <summary>
    ''' Redraws one channel from dt when PLOT is pressed in off-line mode. Series and areas are
    ''' cleared first, and only the first ticked box in the order pressure, altitude, speed is
    ''' drawn. Pressure and speed, and altitude with a row range, plot each row with a fitted axis
    ''' and show average, minimum and maximum; altitude with both range boxes empty runs the flight
    ''' analysis instead.
    ''' </summary>
    Public Sub PlotOffLine()

        HideLabels()
        Chart1.Series("PRESSURE").Points.Clear()
        Chart1.Series("ALTITUDE").Points.Clear()
        Chart1.Series("SPEED").Points.Clear()
        Chart1.ChartAreas("PRESSURE").Visible = False
        Chart1.ChartAreas("ALTITUDE").Visible = False
        Chart1.ChartAreas("SPEED").Visible = False

        If CheckBox_Pressure.Checked = True And RadioButton_Off_Line.Checked = True Then

            ' Xmin and Xmax are row indices, not times. Xmin is only raised to 0 and Xmax only
            ' lowered to the last row, and reversed values are swapped; the swapped range is kept
            ' inside the rows too, as with no rows or an Xmin past the last row. CInt rounds a
            ' decimal entry to the nearest even whole number on a tie, so 2.5 gives 2.
            If TextBox_Xmin.Text <> "" Then
                If CDbl(TextBox_Xmin.Text) < 0 Then
                    x_min = 0
                Else
                    x_min = CInt(TextBox_Xmin.Text)
                End If
            Else
                x_min = 0
            End If

            If TextBox_Xmax.Text <> "" Then
                If CDbl(TextBox_Xmax.Text) > dt.Rows.Count - 1 Then
                    x_max = dt.Rows.Count - 1
                Else
                    x_max = CInt(TextBox_Xmax.Text)
                End If
            Else
                x_max = dt.Rows.Count - 1
            End If
            If x_min > x_max Then
                i = x_min
                x_min = x_max
                x_max = i
            End If
            x_min = Math.Max(x_min, 0)
            x_max = Math.Min(x_max, dt.Rows.Count - 1)

            ' Sentinels of plus and minus 1e9 make the first row in range set both extremes; the
            ' sum starts at 0 for the average.
            CH2_y_avg_abs = 0.0
            CH2_y_max_abs = -1000000000.0
            CH2_y_min_abs = 1000000000.0

            ' Axis limits and interval are recomputed and applied for each row; the values left
            ' from the last row cover the whole range and are the ones that stay.
            For i = x_min To x_max

                If TextBox_Ymin.Text <> "" Then
                    CH2_y_min = CDbl(TextBox_Ymin.Text)
                Else
                    If dt.Rows(i).Item(2) < CH2_y_min_abs Then
                        CH2_y_min_abs = CDbl(dt.Rows(i).Item(2))
                        CH2_y_min = CH2_y_min_abs
                        If CH2_y_min > 0 Then
                            CH2_y_min = CH2_y_min - Math.Abs(CH2_y_min * 0.005)
                        Else
                            CH2_y_min = CH2_y_min + Math.Abs(CH2_y_min * 0.005)
                        End If

                    Else
                        CH2_y_min = CH2_y_min_abs
                        If CH2_y_min > 0 Then
                            CH2_y_min = CH2_y_min - Math.Abs(CH2_y_min * 0.005)
                        Else
                            CH2_y_min = CH2_y_min + Math.Abs(CH2_y_min * 0.005)
                        End If

                    End If
                End If

                If TextBox_Ymax.Text <> "" Then
                    CH2_y_max = CDbl(TextBox_Ymax.Text)
                Else
                    If dt.Rows(i).Item(2) > CH2_y_max_abs Then
                        CH2_y_max_abs = CDbl(dt.Rows(i).Item(2))
                        CH2_y_max = CH2_y_max_abs
                        If CH2_y_max > 0 Then
                            CH2_y_max = CH2_y_max + Math.Abs(CH2_y_max * 0.005)
                        Else
                            CH2_y_max = CH2_y_max - Math.Abs(CH2_y_max * 0.005)
                        End If

                    Else
                        CH2_y_max = CH2_y_max_abs
                        If CH2_y_max > 0 Then
                            CH2_y_max = CH2_y_max + Math.Abs(CH2_y_max * 0.005)
                        Else
                            CH2_y_max = CH2_y_max - Math.Abs(CH2_y_max * 0.005)
                        End If
                    End If
                End If

                If CH2_y_min > CH2_y_max Then
                    temp = CH2_y_max
                    CH2_y_max = CH2_y_min
                    CH2_y_min = temp
                End If

                If CH2_y_min = CH2_y_max Then
                    CH2_y_min = CH2_y_min - 0.01
                    CH2_y_max = CH2_y_max + 0.01
                    Chart1.ChartAreas("PRESSURE").AxisY.Interval = Math.Round((CH2_y_max - CH2_y_min) / 5, 2)
                Else
                    Chart1.ChartAreas("PRESSURE").AxisY.Interval = Math.Round((CH2_y_max - CH2_y_min) / 5, 2)
                End If

                'track min
                If dt.Rows(i).Item(2) < CH2_y_min_abs Then
                    CH2_y_min_abs = CDbl(dt.Rows(i).Item(2))
                End If

                'Track max 
                If dt.Rows(i).Item(2) > CH2_y_max_abs Then
                    CH2_y_max_abs = CDbl(dt.Rows(i).Item(2))
                End If

                'Track ave
                CH2_y_avg_abs = CH2_y_avg_abs + dt.Rows(i).Item(2)

                Chart1.ChartAreas("PRESSURE").AxisY.Minimum = Math.Round(CH2_y_min, 2)
                Chart1.ChartAreas("PRESSURE").AxisY.Maximum = Math.Round(CH2_y_max, 2)
                Chart1.ChartAreas("PRESSURE").AxisY.LabelStyle.Enabled = True
                Chart1.ChartAreas("PRESSURE").CursorX.IsUserEnabled = True
                Chart1.ChartAreas("PRESSURE").CursorX.IsUserSelectionEnabled = True

                Chart1.ChartAreas("PRESSURE").AxisX.IntervalAutoMode = True
                Chart1.ChartAreas("PRESSURE").AxisX.MajorGrid.Enabled = True
                Chart1.ChartAreas("PRESSURE").AxisX.MinorGrid.Enabled = True

                Chart1.ChartAreas("PRESSURE").AxisY.MajorGrid.Enabled = True
                Chart1.ChartAreas("PRESSURE").AxisY.MinorGrid.Enabled = True
                Chart1.ChartAreas("PRESSURE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                Chart1.ChartAreas("PRESSURE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

                Chart1.Series("PRESSURE").Points.AddXY(dt.Rows(i).Item(1), dt.Rows(i).Item(2))

                Chart1.Series("PRESSURE").ToolTip = "#AXISLABEL : #VALY"
            Next

            Chart1.ChartAreas("PRESSURE").Visible = True

            ' Average = sum / number of plotted points: rows of 100, 101 and 102 give 303 / 3 =
            ' 101.
            CH2_y_avg_abs = Math.Round(CH2_y_avg_abs / Chart1.Series("PRESSURE").Points.Count, 2)
            CH2_y_min_abs = Math.Round(CH2_y_min_abs, 2)
            CH2_y_max_abs = Math.Round(CH2_y_max_abs, 2)


            Label_R1.Text = "Pavg=" & CH2_y_avg_abs.ToString & " KPa"
            Label_R5.Text = "Pmin=" & CH2_y_min_abs.ToString & " KPa"
            Label_R9.Text = "Pmax=" & CH2_y_max_abs.ToString & " KPa"

            Label_R1.Visible = True
            Label_R5.Visible = True
            Label_R9.Visible = True

        Else
            ' With an Xmin or Xmax entry, altitude is shown like pressure over that row range;
            ' with both boxes empty the flight is analysed over the whole table.
            If CheckBox_Altitude.Checked = True And RadioButton_Off_Line.Checked = True Then

                If TextBox_Xmin.Text <> "" Or TextBox_Xmax.Text <> "" Then

                    If TextBox_Xmin.Text <> "" Then
                        If CDbl(TextBox_Xmin.Text) < 0 Then
                            x_min = 0
                        Else
                            x_min = CInt(TextBox_Xmin.Text)
                        End If
                    Else
                        x_min = 0
                    End If

                    If TextBox_Xmax.Text <> "" Then
                        If CDbl(TextBox_Xmax.Text) > dt.Rows.Count - 1 Then
                            x_max = dt.Rows.Count - 1
                        Else
                            x_max = CInt(TextBox_Xmax.Text)
                        End If
                    Else
                        x_max = dt.Rows.Count - 1
                    End If

                    If x_min > x_max Then
                        i = x_min
                        x_min = x_max
                        x_max = i
                    End If
                    x_min = Math.Max(x_min, 0)
                    x_max = Math.Min(x_max, dt.Rows.Count - 1)

                    CH3_y_avg_abs = 0.0
                    CH3_y_max_abs = -1000000000.0
                    CH3_y_min_abs = 1000000000.0

                    For i = x_min To x_max
                        If TextBox_Ymin.Text <> "" Then
                            CH3_y_min = CDbl(TextBox_Ymin.Text)
                        Else
                            If dt.Rows(i).Item(3) < CH3_y_min_abs Then
                                CH3_y_min_abs = CDbl(dt.Rows(i).Item(3))
                                CH3_y_min = CH3_y_min_abs
                                If CH3_y_min > 0 Then
                                    CH3_y_min = CH3_y_min - Math.Abs(CH3_y_min * 0.005)
                                Else
                                    CH3_y_min = CH3_y_min + Math.Abs(CH3_y_min * 0.005)
                                End If

                            Else
                                CH3_y_min = CH3_y_min_abs
                                If CH3_y_min > 0 Then
                                    CH3_y_min = CH3_y_min - Math.Abs(CH3_y_min * 0.005)
                                Else
                                    CH3_y_min = CH3_y_min + Math.Abs(CH3_y_min * 0.005)
                                End If
                            End If
                        End If

                        If TextBox_Ymax.Text <> "" Then
                            CH3_y_max = CDbl(TextBox_Ymax.Text)
                        Else
                            If dt.Rows(i).Item(3) > CH3_y_max_abs Then
                                CH3_y_max_abs = CDbl(dt.Rows(i).Item(3))
                                CH3_y_max = CH3_y_max_abs
                                If CH3_y_max > 0 Then
                                    CH3_y_max = CH3_y_max + Math.Abs(CH3_y_max * 0.005)
                                Else
                                    CH3_y_max = CH3_y_max - Math.Abs(CH3_y_max * 0.005)
                                End If
                            Else
                                CH3_y_max = CH3_y_max_abs
                                If CH3_y_max > 0 Then
                                    CH3_y_max = CH3_y_max + Math.Abs(CH3_y_max * 0.005)
                                Else
                                    CH3_y_max = CH3_y_max - Math.Abs(CH3_y_max * 0.005)
                                End If
                            End If
                        End If

                        If CH3_y_min > CH3_y_max Then
                            temp = CH3_y_max
                            CH3_y_max = CH3_y_min
                            CH3_y_min = temp
                        End If
                        If CH3_y_min = CH3_y_max Then
                            CH3_y_min = CH3_y_min - 0.01
                            CH3_y_max = CH3_y_max + 0.01
                            Chart1.ChartAreas("ALTITUDE").AxisY.Interval = Math.Round((CH3_y_max - CH3_y_min) / 5, 2)
                        Else
                            Chart1.ChartAreas("ALTITUDE").AxisY.Interval = Math.Round((CH3_y_max - CH3_y_min) / 5, 2)
                        End If

                        'track min
                        If dt.Rows(i).Item(3) < CH3_y_min_abs Then
                            CH3_y_min_abs = CDbl(dt.Rows(i).Item(3))
                        End If

                        'Track max 
                        If dt.Rows(i).Item(3) > CH3_y_max_abs Then
                            CH3_y_max_abs = CDbl(dt.Rows(i).Item(3))
                        End If

                        'Track ave
                        CH3_y_avg_abs = CH3_y_avg_abs + dt.Rows(i).Item(3)


                        Chart1.ChartAreas("ALTITUDE").AxisY.Minimum = Math.Round(CH3_y_min, 2)
                        Chart1.ChartAreas("ALTITUDE").AxisY.Maximum = Math.Round(CH3_y_max, 2)
                        Chart1.ChartAreas("ALTITUDE").AxisY.LabelStyle.Enabled = True
                        Chart1.ChartAreas("ALTITUDE").CursorX.IsUserEnabled = True
                        Chart1.ChartAreas("ALTITUDE").CursorX.IsUserSelectionEnabled = True

                        Chart1.ChartAreas("ALTITUDE").AxisX.IntervalAutoMode = True
                        Chart1.ChartAreas("ALTITUDE").AxisX.MajorGrid.Enabled = True
                        Chart1.ChartAreas("ALTITUDE").AxisX.MinorGrid.Enabled = True

                        Chart1.ChartAreas("ALTITUDE").AxisY.MajorGrid.Enabled = True
                        Chart1.ChartAreas("ALTITUDE").AxisY.MinorGrid.Enabled = True
                        Chart1.ChartAreas("ALTITUDE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                        Chart1.ChartAreas("ALTITUDE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

                        Chart1.Series("ALTITUDE").Points.AddXY(dt.Rows(i).Item(1), dt.Rows(i).Item(3))

                        Chart1.Series("ALTITUDE").ToolTip = "#AXISLABEL : #VALY"
                    Next

                    Chart1.ChartAreas("ALTITUDE").Visible = True
                    CH3_y_avg_abs = Math.Round(CH3_y_avg_abs / Chart1.Series("ALTITUDE").Points.Count, 2)
                    CH3_y_min_abs = Math.Round(CH3_y_min_abs, 2)
                    CH3_y_max_abs = Math.Round(CH3_y_max_abs, 2)


                    Label_R1.Text = "ALavg=" & CH3_y_avg_abs.ToString & " m"
                    Label_R5.Text = "ALmin=" & CH3_y_min_abs.ToString & " m"
                    Label_R9.Text = "ALmax=" & CH3_y_max_abs.ToString & " m"

                    Label_R1.Visible = True
                    Label_R5.Visible = True
                    Label_R9.Visible = True
                Else
                    ' Both range boxes are empty here, so the analysis covers row 0 to the last
                    ' row.
                    If TextBox_Xmin.Text = "" And TextBox_Xmax.Text = "" Then
                        x_min = 0
                        x_max = dt.Rows.Count - 1

                        v_min = 100000000000.0
                        v_max = -100000000000.0
                        alt_max = -10000000000.0

                        ' dt_ch3 is emptied so only this flight's rows are bound to the series
                        ' later.
                        dt_ch3.Clear()

                        v_min = 100000000000.0
                        v_max = -100000000000.0
                        alt_max = -10000000000.0
                        x_start_value = -1
                        x_end_value = -10000
                        ' y_basic_altitude becomes the altitude of the launch row; when no launch
                        ' is found the method returns before it is used.
                        x_start_position = -1
                        x_end_position = -1
                        y_basic_altitude = -1

                        v_max_asc = 0.0
                        v_max_des = 0.0


                        ' Launch is the first row that starts five strictly rising altitudes, rows
                        ' i to i+4; the loop ends at x_max - 5 so i+4 stays inside the table.
                        ' Altitudes 0, 0, 1, 3, 6, 10 put launch at row 1. The time column must
                        ' hold numbers for CDbl, as device seconds do.
                        For i As Integer = x_min To x_max - 5
                            'FIND POSITION 5 POINTS GREATER ALTITUDE THAN 5 POINTS BEFORE
                            y1 = CDbl(dt.Rows(i + 0).Item(3))
                            y2 = CDbl(dt.Rows(i + 1).Item(3))
                            y3 = CDbl(dt.Rows(i + 2).Item(3))
                            y4 = CDbl(dt.Rows(i + 3).Item(3))
                            y5 = CDbl(dt.Rows(i + 4).Item(3))

                            If y1 < y2 And y2 < y3 And y3 < y4 And y4 < y5 Then
                                x_start_position = i
                                x_start_value = CDbl(dt.Rows(i).Item(1))
                                y_basic_altitude = CDbl(dt.Rows(i).Item(3))
                                Exit For
                            End If
                        Next

                        ' The box has only OK, so without a launch row the method returns here
                        ' with the chart areas still hidden.
                        If x_start_position = -1 Then
                            If MsgBox("GARVEVEL_APP WAS UNABLE TO DETECT THE START POSITION" & vbNewLine & _
                                   "SET START AND END POSITION ", vbExclamation, "MESSAGE") = vbOK Then
                                Exit Sub
                            End If
                        End If

                        ' Apogee is the highest altitude; the <= test lets a later equal value
                        ' win, so a peak held over rows 40 and 41 puts apogee at row 41. The scan
                        ' covers every row, not only those after launch.
                        For i As Integer = x_min To x_max
                            If alt_max <= dt.Rows(i).Item(3) Then
                                alt_max = CDbl(dt.Rows(i).Item(3))
                                x_apogee_value = CDbl(dt.Rows(i).Item(1))
                                x_apogee_position = i

                            End If
                        Next

                        ' Landing is the first row from apogee on whose altitude is below launch
                        ' altitude + 5 m: a launch at 2.1 m makes it the first row under 7.1 m.
                        ' Like the launch scan, this loop ends at x_max - 5.
                        If TextBox_Xmax.Text = "" Then
                            For i As Integer = x_apogee_position To x_max - 5
                                y1 = CDbl(dt.Rows(i + 0).Item(3))
                                If y1 < y_basic_altitude + 5 Then
                                    x_end_value = CDbl(dt.Rows(i).Item(1))
                                    x_end_position = i
                                    Exit For
                                End If
                            Next

                            ' -10000 is the start value and marks that no landing row was found.
                            ' The OK-only box always leads to the last row of the range being used
                            ' as end position and end time.
                            If x_end_value = -10000 Then
                                If MsgBox("GARVEVEL_APP WAS UNABLE TO DETECT THE END POSITION" & vbNewLine & _
                                       "AND WILL USE THE LAST AVAILABLE POSITION" & vbNewLine & _
                                       "IF THIS IS INCORRECT SET START AND END POSITION ", vbExclamation, "MESSAGE") = vbOK Then
                                    x_end_position = x_max
                                    x_end_value = CDbl(dt.Rows(x_max).Item(1))
                                End If
                            End If
                        Else
                            x_end_position = CInt(TextBox_Xmax.Text)
                            x_end_value = CDbl(dt.Rows(x_end_position).Item(1))
                        End If


                        ' Compares averaged row pairs: the mean of rows i and i+1 against the mean
                        ' of rows i+2 and i+3, divided by the time between rows i and i+1.
                        ' Altitudes 10, 12, 16, 20 one second apart give means 11 and 18 and a
                        ' value of 7; v_max and v_min keep the extremes from launch to landing.
                        For i As Integer = x_start_position To x_end_position - 4
                            y1 = CDbl(dt.Rows(i + 0).Item(3))
                            y2 = CDbl(dt.Rows(i + 1).Item(3))
                            y3 = CDbl(dt.Rows(i + 2).Item(3))
                            y4 = CDbl(dt.Rows(i + 3).Item(3))
                            y1 = (y1 + y2) / 2
                            y2 = (y3 + y4) / 2
                            velocity = Math.Abs((y2 - y1) / (dt.Rows(i + 1).Item(1) - dt.Rows(i + 0).Item(1)))
                            If velocity > v_max Then
                                v_max = velocity
                            End If
                            If velocity < v_min Then
                                v_min = velocity
                            End If
                        Next

                        'START POSITION_______________APOGEE POSITION
                        For i As Integer = x_start_position To x_apogee_position - 1
                            y1 = CDbl(dt.Rows(i + 0).Item(3))
                            y2 = CDbl(dt.Rows(i + 1).Item(3))
                            velocity = Math.Abs((y2 - y1) / (dt.Rows(i + 1).Item(1) - dt.Rows(i + 0).Item(1)))
                            If velocity > v_max_asc Then
                                v_max_asc = velocity
                                alt_v_max_asc = CDbl(dt.Rows(i + 1).Item(3))
                                x_value_v_max_asc = CDbl(dt.Rows(i + 1).Item(1))
                            End If
                        Next

                        'APOGEE POSITION________________END POSITION
                        For i As Integer = x_apogee_position To x_end_position - 1
                            y1 = CDbl(dt.Rows(i + 0).Item(3))
                            y2 = CDbl(dt.Rows(i + 1).Item(3))
                            velocity = Math.Abs((y1 - y2) / (dt.Rows(i + 1).Item(1) - dt.Rows(i + 0).Item(1)))
                            If velocity > v_max_des Then
                                v_max_des = velocity
                            End If
                        Next

                    End If


                    ' Flight figures from the rows found: launch at 10 s and 2.1 m, apogee at 25 s
                    ' and 152.4 m and landing at 55 s give an apogee height of 150.3 m, ascent 15
                    ' s at 150.3 / 15 = 10.02 m/s, and descent 30 s at 5.01 m/s. The descent
                    ' average uses the full apogee height.
                    alt_max = Math.Round(Math.Abs(alt_max - y_basic_altitude), 2)
                    ' The altitude at the fastest ascent step stays an absolute altitude, not one
                    ' above the launch row.
                    alt_v_max_asc = Math.Round(Math.Abs(alt_v_max_asc), 2)
                    time_to_v_max_asc = Math.Round(Math.Abs(x_value_v_max_asc - x_start_value), 2)

                    time_asc = Math.Round(Math.Abs(x_apogee_value - x_start_value), 2)
                    v_asc = Math.Round(Math.Abs(alt_max / time_asc), 2)
                    v_max_asc = Math.Round(Math.Abs(v_max_asc), 2)

                    time_des = Math.Round(Math.Abs(x_end_value - x_apogee_value), 2)
                    v_des = Math.Round(Math.Abs(alt_max / time_des), 2)
                    v_max_des = Math.Round(Math.Abs(v_max_des), 2)

                    Label_R1.Text = "ALmax=" & alt_max.ToString & " m"
                    Label_R5.Text = "ALvma=" & alt_v_max_asc.ToString & " m"
                    Label_R9.Text = "Tvma=" & time_to_v_max_asc.ToString & " sec"

                    Label_R2.Text = "Tasc=" & time_asc.ToString & " sec"
                    Label_R6.Text = "Vasc=" & v_asc.ToString & " m/sec"
                    Label_R10.Text = "Vmas=" & v_max_asc.ToString & " m/sec"

                    Label_R3.Text = "Tdes=" & time_des.ToString & " sec"
                    Label_R7.Text = "Vdes=" & v_des.ToString & " m/sec"
                    Label_R11.Text = "Vmde=" & v_max_des.ToString & " m/sec"


                    ' Xsp and Xep show the detected launch and landing rows before the plot range
                    ' is widened below.
                    Label_R4.Text = "Xsp=" & x_start_position.ToString
                    Label_R8.Text = "Xep=" & x_end_position.ToString

                    ' The plotted rows are widened to one before launch and three after landing
                    ' where there is room: launch 12 and landing 80 in a 200-row table plot rows
                    ' 11 to 83. A launch at row 0 or 1 is kept as it is.
                    If x_start_position > 1 Then
                        x_start_position = x_start_position - 1
                    End If
                    If x_end_position < dt.Rows.Count - 5 Then
                        x_end_position = x_end_position + 3
                    End If

                    ' The time and altitude text of each plotted row goes into dt_ch3 for the
                    ' DataBind below.
                    For i As Integer = x_start_position To x_end_position
                        dt_ch3.Rows.Add(dt.Rows(i).Item(1), dt.Rows(i).Item(3))
                    Next

                    If TextBox_Ymin.Text <> "" Then
                        CH3_y_min_abs = CDbl(TextBox_Ymin.Text)
                    Else
                        ' By default the axis runs from 0 to the apogee plus 0.5%. The points are
                        ' absolute altitudes, so the top is the relative apogee plus the launch
                        ' altitude: 150.3 m above 2.1 m gives 152.4 + 0.762 = 153.16, with an
                        ' interval of 30.63.
                        CH3_y_min_abs = 0
                    End If

                    If TextBox_Ymax.Text <> "" Then
                        CH3_y_max_abs = CDbl(TextBox_Ymax.Text)
                    Else
                        CH3_y_max_abs = alt_max + y_basic_altitude
                        CH3_y_max_abs = CH3_y_max_abs + CH3_y_max_abs * 0.005
                    End If

                    If CH3_y_min_abs > CH3_y_max_abs Then
                        temp = CH3_y_max_abs
                        CH3_y_max_abs = CH3_y_min_abs
                        CH3_y_min_abs = temp
                    End If
                    If CH3_y_min_abs = CH3_y_max_abs Then
                        CH3_y_min_abs = CH3_y_min_abs - 0.01
                        CH3_y_max_abs = CH3_y_max_abs + 0.01
                        Chart1.ChartAreas("ALTITUDE").AxisY.Interval = Math.Round((CH3_y_max_abs - CH3_y_min_abs) / 5, 2)
                    Else
                        Chart1.ChartAreas("ALTITUDE").AxisY.Interval = Math.Round((CH3_y_max_abs - CH3_y_min_abs) / 5, 2)
                    End If


                    Chart1.ChartAreas("ALTITUDE").AxisY.Minimum = Math.Round(CH3_y_min_abs, 2)
                    Chart1.ChartAreas("ALTITUDE").AxisY.Maximum = Math.Round(CH3_y_max_abs, 2)
                    Chart1.ChartAreas("ALTITUDE").AxisY.LabelStyle.Enabled = True
                    Chart1.ChartAreas("ALTITUDE").CursorX.IsUserEnabled = True
                    Chart1.ChartAreas("ALTITUDE").CursorX.IsUserSelectionEnabled = True

                    Chart1.ChartAreas("ALTITUDE").AxisX.IntervalAutoMode = True
                    Chart1.ChartAreas("ALTITUDE").AxisX.MajorGrid.Enabled = True
                    Chart1.ChartAreas("ALTITUDE").AxisX.MinorGrid.Enabled = True
                    Chart1.ChartAreas("ALTITUDE").AxisY.MajorGrid.Enabled = True
                    Chart1.ChartAreas("ALTITUDE").AxisY.MinorGrid.Enabled = True
                    Chart1.ChartAreas("ALTITUDE").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                    Chart1.ChartAreas("ALTITUDE").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

                    ' DataBind takes X from column X and Y from column Y of the view and fills the
                    ' series, which was cleared at the top of the method.
                    Chart1.Series("ALTITUDE").Points.DataBind(dt_ch3.DefaultView, "X", "Y", "")
                    Chart1.Series("ALTITUDE").ToolTip = "#AXISLABEL : #VALY"

                    ' The flight analysis fills eleven labels; Label_R12 stays hidden.
                    Label_R1.Visible = True
                    Label_R2.Visible = True
                    Label_R3.Visible = True
                    Label_R4.Visible = True
                    Label_R5.Visible = True
                    Label_R6.Visible = True
                    Label_R7.Visible = True
                    Label_R8.Visible = True
                    Label_R9.Visible = True
                    Label_R10.Visible = True
                    Label_R11.Visible = True

                    Chart1.ChartAreas("ALTITUDE").Visible = True

                End If
            Else
                ' Speed repeats the pressure steps on column 4 over the chosen row range.
                If CheckBox_Speed.Checked = True And RadioButton_Off_Line.Checked = True Then

                    If TextBox_Xmin.Text <> "" Then
                        If CDbl(TextBox_Xmin.Text) < 0 Then
                            x_min = 0
                        Else
                            x_min = CInt(TextBox_Xmin.Text)
                        End If
                    Else
                        x_min = 0
                    End If

                    If TextBox_Xmax.Text <> "" Then
                        If CDbl(TextBox_Xmax.Text) > dt.Rows.Count - 1 Then
                            x_max = dt.Rows.Count - 1
                        Else
                            x_max = CInt(TextBox_Xmax.Text)
                        End If
                    Else
                        x_max = dt.Rows.Count - 1
                    End If
                    If x_min > x_max Then
                        i = x_min
                        x_min = x_max
                        x_max = i
                    End If
                    x_min = Math.Max(x_min, 0)
                    x_max = Math.Min(x_max, dt.Rows.Count - 1)

                    CH4_y_avg_abs = 0.0
                    CH4_y_max_abs = -1000000000.0
                    CH4_y_min_abs = 1000000000.0


                    For i = x_min To x_max

                        If TextBox_Ymin.Text <> "" Then
                            CH4_y_min = CDbl(TextBox_Ymin.Text)
                        Else
                            If dt.Rows(i).Item(4) < CH4_y_min_abs Then
                                CH4_y_min_abs = CDbl(dt.Rows(i).Item(4))
                                CH4_y_min = CH4_y_min_abs
                                If CH4_y_min > 0 Then
                                    CH4_y_min = CH4_y_min - Math.Abs(CH4_y_min * 0.005)
                                Else
                                    CH4_y_min = CH4_y_min + Math.Abs(CH4_y_min * 0.005)
                                End If

                            Else
                                CH4_y_min = CH4_y_min_abs
                                If CH4_y_min > 0 Then
                                    CH4_y_min = CH4_y_min - Math.Abs(CH4_y_min * 0.005)
                                Else
                                    CH4_y_min = CH4_y_min + Math.Abs(CH4_y_min * 0.005)
                                End If

                            End If
                        End If

                        If TextBox_Ymax.Text <> "" Then
                            CH4_y_max = CDbl(TextBox_Ymax.Text)
                        Else
                            If dt.Rows(i).Item(4) > CH4_y_max_abs Then
                                CH4_y_max_abs = CDbl(dt.Rows(i).Item(4))
                                CH4_y_max = CH4_y_max_abs
                                If CH4_y_max > 0 Then
                                    CH4_y_max = CH4_y_max + Math.Abs(CH4_y_max * 0.005)
                                Else
                                    CH4_y_max = CH4_y_max - Math.Abs(CH4_y_max * 0.005)
                                End If

                            Else
                                CH4_y_max = CH4_y_max_abs
                                If CH4_y_max > 0 Then
                                    CH4_y_max = CH4_y_max + Math.Abs(CH4_y_max * 0.005)
                                Else
                                    CH4_y_max = CH4_y_max - Math.Abs(CH4_y_max * 0.005)
                                End If
                            End If
                        End If

                        If CH4_y_min > CH4_y_max Then
                            temp = CH4_y_max
                            CH4_y_max = CH4_y_min
                            CH4_y_min = temp
                        End If
                        If CH4_y_min = CH4_y_max Then
                            CH4_y_min = CH4_y_min - 0.01
                            CH4_y_max = CH4_y_max + 0.01
                            Chart1.ChartAreas("SPEED").AxisY.Interval = Math.Round((CH4_y_max - CH4_y_min) / 5, 2)
                        Else
                            Chart1.ChartAreas("SPEED").AxisY.Interval = Math.Round((CH4_y_max - CH4_y_min) / 5, 2)
                        End If

                        'track min
                        If dt.Rows(i).Item(4) < CH4_y_min_abs Then
                            CH4_y_min_abs = CDbl(dt.Rows(i).Item(4))
                        End If

                        'Track max 
                        If dt.Rows(i).Item(4) > CH4_y_max_abs Then
                            CH4_y_max_abs = CDbl(dt.Rows(i).Item(4))
                        End If

                        'Track ave
                        CH4_y_avg_abs = CH4_y_avg_abs + dt.Rows(i).Item(4)

                        Chart1.ChartAreas("SPEED").AxisY.Minimum = Math.Round(CH4_y_min, 2)
                        Chart1.ChartAreas("SPEED").AxisY.Maximum = Math.Round(CH4_y_max, 2)
                        Chart1.ChartAreas("SPEED").AxisY.LabelStyle.Enabled = True
                        Chart1.ChartAreas("SPEED").CursorX.IsUserEnabled = True
                        Chart1.ChartAreas("SPEED").CursorX.IsUserSelectionEnabled = True

                        Chart1.ChartAreas("SPEED").AxisX.IntervalAutoMode = True
                        Chart1.ChartAreas("SPEED").AxisX.MajorGrid.Enabled = True
                        Chart1.ChartAreas("SPEED").AxisX.MinorGrid.Enabled = True
                        Chart1.ChartAreas("SPEED").AxisY.MajorGrid.Enabled = True
                        Chart1.ChartAreas("SPEED").AxisY.MinorGrid.Enabled = True
                        Chart1.ChartAreas("SPEED").AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All
                        Chart1.ChartAreas("SPEED").AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.All

                        Chart1.Series("SPEED").Points.AddXY(dt.Rows(i).Item(1), dt.Rows(i).Item(4))

                        Chart1.Series("SPEED").ToolTip = "#AXISLABEL : #VALY"
                    Next

                    ' Average over the plotted points; speeds computed from PCON are stored as
                    ' absolute values, so those rows never push Vmin below 0.
                    CH4_y_avg_abs = Math.Round(CH4_y_avg_abs / Chart1.Series("SPEED").Points.Count, 2)
                    CH4_y_min_abs = Math.Round(CH4_y_min_abs, 2)
                    CH4_y_max_abs = Math.Round(CH4_y_max_abs, 2)

                    Chart1.ChartAreas("SPEED").Visible = True

                    Label_R1.Text = "Vavg=" & CH4_y_avg_abs.ToString & " m/sec"
                    Label_R5.Text = "Vmin=" & CH4_y_min_abs.ToString & " m/sec"
                    Label_R9.Text = "Vmax=" & CH4_y_max_abs.ToString & " m/sec"

                    Label_R1.Visible = True
                    Label_R5.Visible = True
                    Label_R9.Visible = True
                Else
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' What APPLY does depends on the selected mode: real time sends command 1 and starts Timer1,
    ''' download requests records one by one, and format sends the erase command repeatedly. While
    ''' the button reads STOP, any press reaches the stop branch, because every other branch needs
    ''' the text APPLY.
    ''' </summary>
    Private Sub Button_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Apply.Click
        If RadioButton_Real_Time.Checked = True And Button_Apply.Text = "APPLY" Then
            realtime = 0


            ' Command 1 goes in BufferOut(1) after the zero report byte; Timer1 repeats it every 5
            ' s, the step PortDataReceived uses for NOW samples.
            BufferOut(0) = &H0
            BufferOut(1) = &H1
            HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            Timer1.Interval = 5000
            Timer1.Enabled = True
            Button_Apply.Text = "STOP"
            apply_button = 1


        Else
            If RadioButton_DL_Data.Checked = True And Button_Apply.Text = "APPLY" Then
                realtime = 0

                ' A download is refused over existing data; the box has only OK, so the method
                ' returns.
                If TextBox_Input.Text <> "" Or TextBox_Output.Text <> "" Then

                    If MsgBox("INPUT AND/OR OUTPUT NOT EMPTY", vbExclamation, "MESSAGE") = vbOK Then
                        Exit Sub
                    End If
                End If
                ' Buttons that would start other work stay disabled until the download ends or
                ' times out.
                Button_Save.Enabled = False
                Button_Open.Enabled = False
                Button_Plot.Enabled = False
                Button_Apply.Enabled = False
                ProgressBar1.Value = 0
                ProgressCounter = 0
                ' apply_button = 1 lets OnRead decode the answers that arrive while DoEvents runs
                ' in the wait below.
                apply_button = 1

                ' One request is sent per record, 8192 in all. On the 8192nd pass, command 9 is
                ' sent and the loop ends before waiting, so 8191 answers are awaited.
                For i = 0 To 8191 Step 1
                    ' DataReceived is cleared before each request so the wait below only ends on
                    ' the answer to this record.
                    DataReceived = 0

                    BufferOut(0) = &H0
                    BufferOut(1) = &H2
                    HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                    ProgressCounter = ProgressCounter + 1
                    If ProgressCounter = 8192 Then
                        DataReceived = 0

                        BufferOut(0) = &H0
                        BufferOut(1) = &H9
                        HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))


                        Button_Save.Enabled = True
                        Button_Open.Enabled = True
                        Button_Plot.Enabled = True
                        Button_Apply.Enabled = True
                        Exit For
                    End If

                    ' This waits for PortDataReceived to set DataReceived. DoEvents keeps the form
                    ' handling events meanwhile. With no answer in 5 s, as when the device is
                    ' unplugged, command 9 is sent and the download ends as failed.
                    Dim wait_end As Date = Now.AddSeconds(5)
                    While DataReceived <> 1
                        Application.DoEvents()
                        If Now > wait_end Then
                            BufferOut(1) = &H9
                            HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                            Button_Save.Enabled = True
                            Button_Open.Enabled = True
                            Button_Plot.Enabled = True
                            Button_Apply.Enabled = True
                            apply_button = 0
                            ProgressBar1.Value = 0
                            Label_Status.Text = "DL FAILED"
                            Exit Sub
                        End If
                    End While

                    ' Progress is records / 81: 4050 records show 50, and from 8100 on the bar
                    ' stays at 100.
                    If ProgressCounter / 81 < 100 Then
                        ProgressBar1.Value = CInt(ProgressCounter / 81)
                    Else
                        ProgressBar1.Value = 100
                    End If
                Next
                ' After the last request decoding stops, and the thread sleeps 2 s, during which
                ' the form does not respond.
                apply_button = 0
                System.Threading.Thread.Sleep(2000)

                ProgressBar1.Value = 0


                Label_Status.Text = "DL COMPLETE"
            End If
            If RadioButton_Format.Checked = True And Button_Apply.Text = "APPLY" Then

                ' Cancel leaves the device memory untouched; OK goes on with the format.
                If MsgBox("FORMAT MEMORY - ARE YOU SURE", vbQuestion + vbOKCancel + vbCritical, "ATTENTION") = vbCancel Then
                    Exit Sub
                End If
                realtime = 0
                Button_Save.Enabled = False
                Button_Open.Enabled = False
                Button_Plot.Enabled = False
                Button_Apply.Enabled = False

                ProgressBar1.Value = 0
                ProgressCounter = 0
                ' 256 commands are sent 20 ms apart, about 5.1 s, while the UI thread sleeps.
                ' Progress is count / 2 capped at 100, so the bar is full after 200 of the 256.
                ' A command the device does not take, as when it is unplugged, fails the format.
                Dim format_failed As Boolean = False
                For i = 0 To 255 Step 1
                    Thread.Sleep(20)

                    BufferOut(0) = &H0
                    BufferOut(1) = &H3
                    If Not HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0)) Then format_failed = True

                    ProgressCounter = ProgressCounter + 1

                    If ProgressCounter / 2 < 100 Then
                        ProgressBar1.Value = CInt(ProgressCounter / 2)
                    Else
                        ProgressBar1.Value = 100
                    End If
                Next
                Button_Save.Enabled = True
                Button_Open.Enabled = True
                Button_Plot.Enabled = True
                Button_Apply.Enabled = True

                ProgressBar1.Value = 0
                Label_Status.Text = If(format_failed, "FORMAT FAILED", "FORMAT COMPLETE")

            Else
                ' STOP turns Timer1 off before sending command 9, so no command 1 follows it, and
                ' apply_button = 0 stops decoding of later reports.
                If Button_Apply.Text = "STOP" Then
                    realtime = 0
                    Timer1.Enabled = False
                    Thread.Sleep(5)
                    BufferOut(0) = &H0
                    BufferOut(1) = &H9
                    HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                    Button_Apply.Text = "APPLY"
                    apply_button = 0

                    ' The log writer is already closed after each write; StreamWriter accepts a
                    ' second Close.
                    sw.Close()
                Else
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes a header of apostrophe lines, the rows shown in TextBox_Output and an end line to a
    ''' chosen text file. Every line that is not data starts with an apostrophe, which
    ''' Button_Open_Click skips, so a saved file loads back.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        SaveString = _
        "'*****************************************************************************" & vbCrLf & _
        "'**************************** GARVEVEL APP v.1.00 ***************************" & vbCrLf & _
        "'                                                                           **" & vbCrLf & _
        "'    GARVEVEL APP - LED ALTIMETER                                          **" & vbCrLf & _
        "'    Copyright (C) <2013>  <JOHN SAMPLE>" & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "'" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "'    This program is free software: you can redistribute it and/or modify   **" & vbCrLf & _
        "'    it under the terms of the GNU General Public License as published by   **" & vbCrLf & _
        "'    the Free Software Foundation, either version 3 of the License, or      **" & vbCrLf & _
        "'    (at your option) any later version." & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "'" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "'    This program is distributed in the hope that it will be useful,        **" & vbCrLf & _
        "'    but WITHOUT ANY WARRANTY; without even the implied warranty of         **" & vbCrLf & _
        "'    MERCHANTABILITY or FITNESS FOR A PARTICULAR PURPOSE.  See the          **" & vbCrLf & _
        "'    GNU General Public License for more details.                           **" & vbCrLf & _
        "'" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "'    You should have received a copy of the GNU General Public License      **" & vbCrLf & _
        "'    along with this program.  If not, see <http://www.gnu.org/licenses/>.  **" & vbCrLf & _
        "'" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "' JOHN SAMPLE" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "' john.sample@mail.example " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & " " & vbTab & "    **" & vbCrLf & _
        "' www.altimeter-maker.example " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "' www.blog.altimeter-maker.example " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    **" & vbCrLf & _
        "'*****************************************************************************" & vbCrLf & _
        "'*****************************************************************************" & vbCrLf & _
        "'" & vbCrLf & _
        "'" & vbCrLf & _
        "'*****************************************************************************" & vbCrLf & _
        "'*********************************** DEVICE **********************************" & vbCrLf & _
        "'LED ALTIMETER" & vbCrLf & _
        "'*****************************************************************************" & vbCrLf & _
        "'*********************************** OUTPUT DATA *****************************" & vbCrLf

        ' Each output line ends in a newline, so Lines ends with an empty entry; the loop stops
        ' one short of it.
        temp_string_array = TextBox_Output.Lines
        For i = 0 To UBound(temp_string_array) - 1
            SaveString = SaveString & temp_string_array(i) & vbCrLf
        Next
        SaveString = SaveString & "'*********************************** END OF DATA *****************************" & vbCrLf & _
                                  "'*****************************************************************************"

        saveFileDialog1.InitialDirectory = Directory.GetCurrentDirectory
        saveFileDialog1.Filter = "TXT Files (*.txt*)|*.txt"
        If (saveFileDialog1.ShowDialog() = DialogResult.OK) Then
            ' WriteAllText with append False replaces a file that already exists.
            My.Computer.FileSystem.WriteAllText(saveFileDialog1.FileName, SaveString, False)
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, drops all rows and text, resets counter so the next sample sets a new
    ''' baseline pressure, and resets the live ranges. Chart points stay until PlotOffLine or Reset
    ''' clears them.
    ''' </summary>
    Private Sub Button_Clear_Input_output_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear_Input_output.Click
        If MsgBox("ATTENTION INPUT/OUTPUT DATA WILL BE LOST", vbQuestion + vbYesNo + vbCritical, "RESET") = vbYes Then
            dt.Clear()

            TextBox_Output.Clear()
            TextBox_Input.Clear()

            HideLabels()

            Chart1.ChartAreas("PRESSURE").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = False
            Chart1.ChartAreas("SPEED").Visible = False

            sw.Close()
            counter = 0

            CH2_live_y_min = 10000000000.0
            CH2_live_y_max = -10000000000.0
            CH2_live_y_min_abs = 10000000000.0
            CH2_live_y_max_abs = -10000000000.0

            CH3_live_y_min = 10000000000.0
            CH3_live_y_max = -10000000000.0
            CH3_live_y_min_abs = 10000000000.0
            CH3_live_y_max_abs = -10000000000.0

            CH4_live_y_min = 10000000000.0
            CH4_live_y_max = -10000000000.0
            CH4_live_y_min_abs = 10000000000.0
            CH4_live_y_max_abs = -10000000000.0
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Replays a saved file through PortDataReceived as if each row came from the device, switching
    ''' to off-line mode first so nothing is drawn live or logged. The current scaling boxes are
    ''' applied to the stored pressures again; empty boxes leave them as saved.
    ''' </summary>
    Private Sub Button_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Open.Click

        ' Loading is refused over existing data; the OK-only box makes the method return.
        If TextBox_Input.Text <> "" Or TextBox_Output.Text <> "" Then

            If MsgBox("INPUT AND/OR OUTPUT NOT EMPTY", vbExclamation, "MESSAGE") = vbOK Then
                Exit Sub
            End If
        End If

        Dim sr As StreamReader = Nothing
        OpenFileDialog1.Title = "Please Select a File"

        OpenFileDialog1.InitialDirectory = Directory.GetCurrentDirectory

        'Filter only txt files
        OpenFileDialog1.Filter = "TXT Files (*.txt*)|*.txt"

        Try
            'Show the dialog
            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                RadioButton_Real_Time.Checked = False
                RadioButton_Off_Line.Checked = True
                'Open the selected file to read.
                sr = New StreamReader(OpenFileDialog1.FileName)
                ' The seed starts with an apostrophe, so the first pass only reads a line. Reading
                ' ends at a blank line or at end of file, where ReadLine returns Nothing and VB
                ' string comparison treats it as empty.
                line = "''''"
                While line <> ""
                    Application.DoEvents()
                    If Strings.Left(line, 1) <> "'" Then
                        ' Saved rows are counter;time;pressure;altitude;speed;, five fields and a
                        ' trailing separator. Shifting left drops the old counter and rebuilds
                        ' time;pressure;altitude;speed;, which PortDataReceived splits and numbers
                        ' anew from the current counter.
                        CH = line.Split(StringSeparators, StringSplitOptions.None)
                        For i = 0 To 3
                            CH(i) = CH(i + 1)
                        Next

                        line = CH(0) & ";" & CH(1) & ";" & CH(2) & ";" & CH(3) & ";" + vbCrLf
                        ' TempBuffer takes the exact bytes of this line in place of the 65-byte
                        ' buffer PassBuffer recreates for device reports.
                        TempBuffer = System.Text.Encoding.ASCII.GetBytes(line)
                        PortDataReceived()
                        line = sr.ReadLine
                    Else
                        line = sr.ReadLine
                    End If

                End While
                sr.Close()
            End If

        Catch ex As Exception
            ' Any failure, including a row whose numbers do not parse, closes the reader and shows
            ' the message; rows decoded before it stay in dt.
            If sr IsNot Nothing Then sr.Close()
            MsgBox("CAN NOT OPEN THE FILE." & vbCrLf & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "ERROR")
        End Try

    End Sub

    ''' <summary>
    ''' Captures the screen area under the form, including anything covering it, saves it as a JPEG
    ''' in the working folder and opens that folder in Explorer. Name parts are not zero-padded, so
    ''' 9 h 5 min appear as _9_5_.
    ''' </summary>
    Private Sub Button_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Image.Click
        Dim bmp As Bitmap = New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        g.CopyFromScreen(Me.Location.X, Me.Location.Y, 0, 0, Me.Size, CopyPixelOperation.SourceCopy)
        bmp.Save(Path.Combine(Directory.GetCurrentDirectory(), "LED_ALTIMETER_" & Now.Year & "_" & Now.Month & "_" & Now.Day & "_" & Now.Hour & "_" & Now.Minute & "_" & Now.Second & ".jpg"), Imaging.ImageFormat.Jpeg)
        g.Dispose()
        bmp.Dispose()

        Process.Start("explorer.exe", Directory.GetCurrentDirectory())
    End Sub

    

    ''' <summary>
    ''' Acts only while the button is green, that is after OnPlugged saw the expected device; with
    ''' existing data it only shows a message, otherwise it sets the status to CONNECTED.
    ''' </summary>
    Private Sub Button_Small_Altimeter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Small_Altimeter.Click
        If Me.Button_Small_Altimeter.BackColor = Color.Green Then


            If TextBox_Input.Text <> "" Or TextBox_Output.Text <> "" Then


                If MsgBox("INPUT AND/OR OUTPUT NOT EMPTY", vbExclamation, "MESSAGE") = vbOK Then
                    Exit Sub
                End If
            End If

            Label_Status.Text = "CONNECTED"
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, returns the form to its start state: data, series, boxes, mode choices
    ''' and live ranges are cleared, and apply_button and realtime go back to 0. Timer1_Tick only
    ''' writes while the real-time radio is checked, so unchecking it here also stops the periodic
    ''' command.
    ''' </summary>
    Private Sub Button_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Reset.Click
        If MsgBox("ATTENTION ALL DATA WILL BE LOST", vbQuestion + vbYesNo + vbCritical, "RESET") = vbYes Then
            Button_Apply.Text = "APPLY"
            dt.Clear()

            sw.Close()
            Chart1.Series("PRESSURE").Points.Clear()
            Chart1.Series("ALTITUDE").Points.Clear()
            Chart1.Series("SPEED").Points.Clear()

            counter = 0
            CheckBox_Altitude.Checked = False
            CheckBox_Pressure.Checked = False
            CheckBox_Speed.Checked = False
            TextBox_Input.Clear()
            TextBox_Output.Clear()
            RadioButton_DL_Data.Checked = False
            RadioButton_Format.Checked = False
            RadioButton_Off_Line.Checked = False
            RadioButton_Real_Time.Checked = False
            ' Empty scaling boxes return to the neutral scaling raw * 1 + 0 on the next sample.
            TextBox_Araw.Clear()
            TextBox_Kraw.Clear()
            TextBox_Xmin.Clear()
            TextBox_Xmax.Clear()
            TextBox_Ymin.Clear()
            TextBox_Ymax.Clear()
            CheckBox_X_MagorGrid.Checked = False
            CheckBox_X_MinorGrid.Checked = False
            CheckBox_Y_MagorGrid.Checked = False
            CheckBox_Y_MinorGrid.Checked = False

            HideLabels()
            Chart1.ChartAreas("PRESSURE").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = False
            Chart1.ChartAreas("SPEED").Visible = False
            apply_button = 0
            realtime = 0

            CH2_live_y_min = 10000000000.0
            CH2_live_y_max = -10000000000.0
            CH2_live_y_min_abs = 10000000000.0
            CH2_live_y_max_abs = -10000000000.0

            CH3_live_y_min = 10000000000.0
            CH3_live_y_max = -10000000000.0
            CH3_live_y_min_abs = 10000000000.0
            CH3_live_y_max_abs = -10000000000.0

            CH4_live_y_min = 10000000000.0
            CH4_live_y_max = -10000000000.0
            CH4_live_y_min_abs = 10000000000.0
            CH4_live_y_max_abs = -10000000000.0
        Else
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' In real-time mode realtime = 1 makes each following sample drawn and the chart area is
    ''' prepared; otherwise live drawing is switched off and the chart is redrawn from dt.
    ''' </summary>
    Private Sub Button_Plot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Plot.Click
        If RadioButton_Real_Time.Checked = True Then
            realtime = 1
            PlotRealTime()
        Else
            realtime = 0
            PlotOffLine()
        End If
    End Sub

    ''' <summary>
    ''' Each grid box switches its grid on all three areas. It is handled on MouseClick, so a change
    ''' made in code, as in Reset, does not reach the chart, and the next plot switches both grids
    ''' on again.
    ''' </summary>
    Private Sub CheckBox_X_MagorGrid_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox_X_MagorGrid.MouseClick
        If CheckBox_X_MagorGrid.Checked = True Then
            Chart1.ChartAreas("PRESSURE").AxisX.MajorGrid.Enabled = True
            Chart1.ChartAreas("ALTITUDE").AxisX.MajorGrid.Enabled = True
            Chart1.ChartAreas("SPEED").AxisX.MajorGrid.Enabled = True
        Else
            Chart1.ChartAreas("PRESSURE").AxisX.MajorGrid.Enabled = False
            Chart1.ChartAreas("ALTITUDE").AxisX.MajorGrid.Enabled = False
            Chart1.ChartAreas("SPEED").AxisX.MajorGrid.Enabled = False
        End If
    End Sub

    Private Sub CheckBox_X_MinorGrid_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox_X_MinorGrid.MouseClick
        If CheckBox_X_MinorGrid.Checked = True Then
            Chart1.ChartAreas("PRESSURE").AxisX.MinorGrid.Enabled = True
            Chart1.ChartAreas("ALTITUDE").AxisX.MinorGrid.Enabled = True
            Chart1.ChartAreas("SPEED").AxisX.MinorGrid.Enabled = True
        Else
            Chart1.ChartAreas("PRESSURE").AxisX.MinorGrid.Enabled = False
            Chart1.ChartAreas("ALTITUDE").AxisX.MinorGrid.Enabled = False
            Chart1.ChartAreas("SPEED").AxisX.MinorGrid.Enabled = False
        End If
    End Sub

    Private Sub CheckBox_Y_MagorGrid_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox_Y_MagorGrid.MouseClick
        If CheckBox_Y_MagorGrid.Checked = True Then
            Chart1.ChartAreas("PRESSURE").AxisY.MajorGrid.Enabled = True
            Chart1.ChartAreas("ALTITUDE").AxisY.MajorGrid.Enabled = True
            Chart1.ChartAreas("SPEED").AxisY.MajorGrid.Enabled = True
        Else
            Chart1.ChartAreas("PRESSURE").AxisY.MajorGrid.Enabled = False
            Chart1.ChartAreas("ALTITUDE").AxisY.MajorGrid.Enabled = False
            Chart1.ChartAreas("SPEED").AxisY.MajorGrid.Enabled = False
        End If
    End Sub

    Private Sub CheckBox_Y_MinorGrid_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox_Y_MinorGrid.MouseClick
        If CheckBox_Y_MinorGrid.Checked = True Then
            Chart1.ChartAreas("PRESSURE").AxisY.MinorGrid.Enabled = True
            Chart1.ChartAreas("ALTITUDE").AxisY.MinorGrid.Enabled = True
            Chart1.ChartAreas("SPEED").AxisY.MinorGrid.Enabled = True
        Else
            Chart1.ChartAreas("PRESSURE").AxisY.MinorGrid.Enabled = False
            Chart1.ChartAreas("ALTITUDE").AxisY.MinorGrid.Enabled = False
            Chart1.ChartAreas("SPEED").AxisY.MinorGrid.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The three channel boxes act as a group with at most one ticked: ticking one unchecks the
    ''' others, whose handlers hide their areas. In real-time mode the ticked channel's area shows
    ''' at once; off-line it waits for PLOT.
    ''' </summary>
    Private Sub CheckBox_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Pressure.CheckedChanged
        If CheckBox_Pressure.Checked = True Then
            CheckBox_Altitude.Checked = False
            CheckBox_Speed.Checked = False
            CheckBox_Pressure.Checked = True
        End If
        If CheckBox_Pressure.Checked = True And RadioButton_Real_Time.Checked = True Then
            Chart1.ChartAreas("SPEED").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = False
            Chart1.ChartAreas("PRESSURE").Visible = True
        End If
        If CheckBox_Pressure.Checked = False Then
            Chart1.ChartAreas("PRESSURE").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same grouping for the altitude box.
    ''' </summary>
    Private Sub CheckBox_Altitude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Altitude.CheckedChanged
        If CheckBox_Altitude.Checked = True Then
            CheckBox_Pressure.Checked = False
            CheckBox_Speed.Checked = False
            CheckBox_Altitude.Checked = True
        End If
        If CheckBox_Altitude.Checked = True And RadioButton_Real_Time.Checked = True Then
            Chart1.ChartAreas("SPEED").Visible = False
            Chart1.ChartAreas("ALTITUDE").Visible = True
            Chart1.ChartAreas("PRESSURE").Visible = False
        End If
        If CheckBox_Altitude.Checked = False Then
            Chart1.ChartAreas("ALTITUDE").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same grouping for the speed box.
    ''' </summary>
    Private Sub CheckBox_Speed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Speed.CheckedChanged
        If CheckBox_Speed.Checked = True Then
            CheckBox_Pressure.Checked = False
            CheckBox_Altitude.Checked = False
            CheckBox_Speed.Checked = True
        End If
        If CheckBox_Speed.Checked = True And RadioButton_Real_Time.Checked = True Then
            Chart1.ChartAreas("SPEED").Visible = True
            Chart1.ChartAreas("ALTITUDE").Visible = False
            Chart1.ChartAreas("PRESSURE").Visible = False
        End If
        If CheckBox_Speed.Checked = False Then
            Chart1.ChartAreas("SPEED").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Every 5 s while the real-time radio is checked, command 1 is sent again to ask for the next
    ''' sample; with the radio unchecked a tick does nothing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If RadioButton_Real_Time.Checked = True Then

            BufferOut(0) = &H0
            BufferOut(1) = &H1
            HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        End If

    End Sub
End Class
