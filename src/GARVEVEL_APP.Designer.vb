<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GARVEVEL_APP))
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series7 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.TextBox_Input = New System.Windows.Forms.TextBox()
        Me.Label_Status = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.Button_Open = New System.Windows.Forms.Button()
        Me.Button_Plot = New System.Windows.Forms.Button()
        Me.Button_Apply = New System.Windows.Forms.Button()
        Me.Button_Small_Altimeter = New System.Windows.Forms.Button()
        Me.Button_Clear_Input_output = New System.Windows.Forms.Button()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Label_Xmin = New System.Windows.Forms.Label()
        Me.TextBox_Xmin = New System.Windows.Forms.TextBox()
        Me.TextBox_Xmax = New System.Windows.Forms.TextBox()
        Me.Label_Xmax = New System.Windows.Forms.Label()
        Me.TextBox_Ymin = New System.Windows.Forms.TextBox()
        Me.Label_Ymin = New System.Windows.Forms.Label()
        Me.TextBox_Ymax = New System.Windows.Forms.TextBox()
        Me.Label_Ymax = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button_Reset = New System.Windows.Forms.Button()
        Me.CheckBox_Pressure = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Altitude = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Speed = New System.Windows.Forms.CheckBox()
        Me.Label_R1 = New System.Windows.Forms.Label()
        Me.Label_R2 = New System.Windows.Forms.Label()
        Me.Label_R3 = New System.Windows.Forms.Label()
        Me.Label_R4 = New System.Windows.Forms.Label()
        Me.Label_R8 = New System.Windows.Forms.Label()
        Me.Label_R7 = New System.Windows.Forms.Label()
        Me.Label_R6 = New System.Windows.Forms.Label()
        Me.Label_R5 = New System.Windows.Forms.Label()
        Me.TextBox_Kraw = New System.Windows.Forms.TextBox()
        Me.Label_Kraw = New System.Windows.Forms.Label()
        Me.TextBox_Araw = New System.Windows.Forms.TextBox()
        Me.Label_Araw = New System.Windows.Forms.Label()
        Me.Label_R9 = New System.Windows.Forms.Label()
        Me.Label_R10 = New System.Windows.Forms.Label()
        Me.Label_R11 = New System.Windows.Forms.Label()
        Me.Label_R12 = New System.Windows.Forms.Label()
        Me.CheckBox_X_MagorGrid = New System.Windows.Forms.CheckBox()
        Me.CheckBox_X_MinorGrid = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Y_MagorGrid = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Y_MinorGrid = New System.Windows.Forms.CheckBox()
        Me.Button_Image = New System.Windows.Forms.Button()
        Me.RadioButton_Real_Time = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Off_Line = New System.Windows.Forms.RadioButton()
        Me.RadioButton_DL_Data = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Format = New System.Windows.Forms.RadioButton()
        Me.TextBox_Output = New System.Windows.Forms.TextBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape4 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox_Input
        '
        Me.TextBox_Input.BackColor = System.Drawing.Color.Navy
        Me.TextBox_Input.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox_Input.Location = New System.Drawing.Point(5, 224)
        Me.TextBox_Input.MaxLength = 1000000000
        Me.TextBox_Input.Multiline = True
        Me.TextBox_Input.Name = "TextBox_Input"
        Me.TextBox_Input.ReadOnly = True
        Me.TextBox_Input.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Input.Size = New System.Drawing.Size(198, 244)
        Me.TextBox_Input.TabIndex = 0
        Me.TextBox_Input.WordWrap = False
        '
        'Label_Status
        '
        Me.Label_Status.BackColor = System.Drawing.Color.Navy
        Me.Label_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_Status.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Status.Location = New System.Drawing.Point(5, 145)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(198, 13)
        Me.Label_Status.TabIndex = 1
        Me.Label_Status.Text = "STATUS"
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.SpringGreen
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 165)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(198, 20)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 2
        '
        'Button_Save
        '
        Me.Button_Save.BackColor = System.Drawing.Color.White
        Me.Button_Save.Location = New System.Drawing.Point(15, 11)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(85, 21)
        Me.Button_Save.TabIndex = 5
        Me.Button_Save.Text = "SAVE"
        Me.Button_Save.UseVisualStyleBackColor = False
        '
        'Button_Open
        '
        Me.Button_Open.BackColor = System.Drawing.Color.White
        Me.Button_Open.Location = New System.Drawing.Point(106, 11)
        Me.Button_Open.Name = "Button_Open"
        Me.Button_Open.Size = New System.Drawing.Size(85, 21)
        Me.Button_Open.TabIndex = 6
        Me.Button_Open.Text = "OPEN"
        Me.Button_Open.UseVisualStyleBackColor = False
        '
        'Button_Plot
        '
        Me.Button_Plot.BackColor = System.Drawing.Color.White
        Me.Button_Plot.Location = New System.Drawing.Point(106, 38)
        Me.Button_Plot.Name = "Button_Plot"
        Me.Button_Plot.Size = New System.Drawing.Size(85, 21)
        Me.Button_Plot.TabIndex = 10
        Me.Button_Plot.Text = "PLOT"
        Me.Button_Plot.UseVisualStyleBackColor = False
        '
        'Button_Apply
        '
        Me.Button_Apply.BackColor = System.Drawing.Color.White
        Me.Button_Apply.Location = New System.Drawing.Point(15, 38)
        Me.Button_Apply.Name = "Button_Apply"
        Me.Button_Apply.Size = New System.Drawing.Size(85, 21)
        Me.Button_Apply.TabIndex = 9
        Me.Button_Apply.Text = "APPLY"
        Me.Button_Apply.UseVisualStyleBackColor = False
        '
        'Button_Small_Altimeter
        '
        Me.Button_Small_Altimeter.BackColor = System.Drawing.Color.Brown
        Me.Button_Small_Altimeter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Small_Altimeter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button_Small_Altimeter.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button_Small_Altimeter.Location = New System.Drawing.Point(218, 9)
        Me.Button_Small_Altimeter.Name = "Button_Small_Altimeter"
        Me.Button_Small_Altimeter.Size = New System.Drawing.Size(87, 50)
        Me.Button_Small_Altimeter.TabIndex = 18
        Me.Button_Small_Altimeter.Text = "LED ALTIMETER"
        Me.Button_Small_Altimeter.UseVisualStyleBackColor = False
        '
        'Button_Clear_Input_output
        '
        Me.Button_Clear_Input_output.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button_Clear_Input_output.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Clear_Input_output.Location = New System.Drawing.Point(42, 198)
        Me.Button_Clear_Input_output.Name = "Button_Clear_Input_output"
        Me.Button_Clear_Input_output.Size = New System.Drawing.Size(118, 20)
        Me.Button_Clear_Input_output.TabIndex = 47
        Me.Button_Clear_Input_output.Text = "CLEAR"
        Me.Button_Clear_Input_output.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button_Clear_Input_output.UseVisualStyleBackColor = False
        '
        'Chart1
        '
        ChartArea2.AlignmentOrientation = CType((System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.Vertical Or System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.Horizontal), System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations)
        ChartArea2.BackColor = System.Drawing.Color.Transparent
        ChartArea2.BackSecondaryColor = System.Drawing.Color.Transparent
        ChartArea2.InnerPlotPosition.Auto = False
        ChartArea2.InnerPlotPosition.Height = 92.0!
        ChartArea2.InnerPlotPosition.Width = 94.0!
        ChartArea2.InnerPlotPosition.X = 6.0!
        ChartArea2.InnerPlotPosition.Y = 2.0!
        ChartArea2.Name = "PRESSURE"
        ChartArea2.Position.Auto = False
        ChartArea2.Position.Height = 94.0!
        ChartArea2.Position.Width = 94.0!
        ChartArea2.Position.Y = 3.0!
        ChartArea3.AlignmentOrientation = CType((System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.Vertical Or System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.Horizontal), System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations)
        ChartArea3.AlignWithChartArea = "PRESSURE"
        ChartArea3.BackColor = System.Drawing.Color.Transparent
        ChartArea3.BackSecondaryColor = System.Drawing.Color.Transparent
        ChartArea3.InnerPlotPosition.Auto = False
        ChartArea3.InnerPlotPosition.Height = 92.0!
        ChartArea3.InnerPlotPosition.Width = 94.0!
        ChartArea3.InnerPlotPosition.X = 6.0!
        ChartArea3.InnerPlotPosition.Y = 2.0!
        ChartArea3.Name = "ALTITUDE"
        ChartArea3.Position.Auto = False
        ChartArea3.Position.Height = 94.0!
        ChartArea3.Position.Width = 94.0!
        ChartArea3.Position.Y = 3.0!
        ChartArea4.AlignmentOrientation = CType((System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.Vertical Or System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.Horizontal), System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations)
        ChartArea4.AlignWithChartArea = "PRESSURE"
        ChartArea4.BackColor = System.Drawing.Color.Transparent
        ChartArea4.InnerPlotPosition.Auto = False
        ChartArea4.InnerPlotPosition.Height = 92.0!
        ChartArea4.InnerPlotPosition.Width = 94.0!
        ChartArea4.InnerPlotPosition.X = 6.0!
        ChartArea4.InnerPlotPosition.Y = 2.0!
        ChartArea4.Name = "SPEED"
        ChartArea4.Position.Auto = False
        ChartArea4.Position.Height = 94.0!
        ChartArea4.Position.Width = 94.0!
        ChartArea4.Position.Y = 3.0!
        Me.Chart1.ChartAreas.Add(ChartArea2)
        Me.Chart1.ChartAreas.Add(ChartArea3)
        Me.Chart1.ChartAreas.Add(ChartArea4)
        Legend2.Alignment = System.Drawing.StringAlignment.Center
        Legend2.BackColor = System.Drawing.Color.Transparent
        Legend2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend2.Name = "Legend1"
        Legend2.Position.Auto = False
        Legend2.Position.Height = 3.0!
        Legend2.Position.Width = 52.79146!
        Legend2.Position.X = 23.60427!
        Legend2.Position.Y = 96.0!
        Me.Chart1.Legends.Add(Legend2)
        Me.Chart1.Location = New System.Drawing.Point(211, 72)
        Me.Chart1.Name = "Chart1"
        Series5.BorderWidth = 2
        Series5.ChartArea = "PRESSURE"
        Series5.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series5.Legend = "Legend1"
        Series5.Name = "PRESSURE"
        Series6.BorderWidth = 2
        Series6.ChartArea = "ALTITUDE"
        Series6.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series6.Legend = "Legend1"
        Series6.Name = "ALTITUDE"
        Series7.BorderWidth = 2
        Series7.ChartArea = "SPEED"
        Series7.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series7.Legend = "Legend1"
        Series7.Name = "SPEED"
        Me.Chart1.Series.Add(Series5)
        Me.Chart1.Series.Add(Series6)
        Me.Chart1.Series.Add(Series7)
        Me.Chart1.Size = New System.Drawing.Size(1135, 646)
        Me.Chart1.TabIndex = 48
        Me.Chart1.Text = "Chart1"
        '
        'Label_Xmin
        '
        Me.Label_Xmin.AutoSize = True
        Me.Label_Xmin.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Xmin.Location = New System.Drawing.Point(616, 12)
        Me.Label_Xmin.Name = "Label_Xmin"
        Me.Label_Xmin.Size = New System.Drawing.Size(30, 13)
        Me.Label_Xmin.TabIndex = 49
        Me.Label_Xmin.Text = "Xmin"
        Me.Label_Xmin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Xmin
        '
        Me.TextBox_Xmin.Location = New System.Drawing.Point(652, 9)
        Me.TextBox_Xmin.MaxLength = 6
        Me.TextBox_Xmin.Name = "TextBox_Xmin"
        Me.TextBox_Xmin.Size = New System.Drawing.Size(50, 20)
        Me.TextBox_Xmin.TabIndex = 50
        '
        'TextBox_Xmax
        '
        Me.TextBox_Xmax.Location = New System.Drawing.Point(745, 9)
        Me.TextBox_Xmax.MaxLength = 6
        Me.TextBox_Xmax.Name = "TextBox_Xmax"
        Me.TextBox_Xmax.Size = New System.Drawing.Size(50, 20)
        Me.TextBox_Xmax.TabIndex = 52
        '
        'Label_Xmax
        '
        Me.Label_Xmax.AutoSize = True
        Me.Label_Xmax.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Xmax.Location = New System.Drawing.Point(709, 12)
        Me.Label_Xmax.Name = "Label_Xmax"
        Me.Label_Xmax.Size = New System.Drawing.Size(33, 13)
        Me.Label_Xmax.TabIndex = 51
        Me.Label_Xmax.Text = "Xmax"
        Me.Label_Xmax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Ymin
        '
        Me.TextBox_Ymin.Location = New System.Drawing.Point(652, 39)
        Me.TextBox_Ymin.MaxLength = 6
        Me.TextBox_Ymin.Name = "TextBox_Ymin"
        Me.TextBox_Ymin.Size = New System.Drawing.Size(50, 20)
        Me.TextBox_Ymin.TabIndex = 54
        '
        'Label_Ymin
        '
        Me.Label_Ymin.AutoSize = True
        Me.Label_Ymin.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Ymin.Location = New System.Drawing.Point(616, 42)
        Me.Label_Ymin.Name = "Label_Ymin"
        Me.Label_Ymin.Size = New System.Drawing.Size(30, 13)
        Me.Label_Ymin.TabIndex = 53
        Me.Label_Ymin.Text = "Ymin"
        Me.Label_Ymin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Ymax
        '
        Me.TextBox_Ymax.Location = New System.Drawing.Point(745, 39)
        Me.TextBox_Ymax.MaxLength = 6
        Me.TextBox_Ymax.Name = "TextBox_Ymax"
        Me.TextBox_Ymax.Size = New System.Drawing.Size(50, 20)
        Me.TextBox_Ymax.TabIndex = 56
        '
        'Label_Ymax
        '
        Me.Label_Ymax.AutoSize = True
        Me.Label_Ymax.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Ymax.Location = New System.Drawing.Point(709, 42)
        Me.Label_Ymax.Name = "Label_Ymax"
        Me.Label_Ymax.Size = New System.Drawing.Size(33, 13)
        Me.Label_Ymax.TabIndex = 55
        Me.Label_Ymax.Text = "Ymax"
        Me.Label_Ymax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Button_Reset
        '
        Me.Button_Reset.BackColor = System.Drawing.Color.White
        Me.Button_Reset.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_Reset.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.Button_Reset.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button_Reset.Location = New System.Drawing.Point(332, 8)
        Me.Button_Reset.Name = "Button_Reset"
        Me.Button_Reset.Size = New System.Drawing.Size(53, 22)
        Me.Button_Reset.TabIndex = 91
        Me.Button_Reset.Text = "RESET"
        Me.Button_Reset.UseVisualStyleBackColor = False
        '
        'CheckBox_Pressure
        '
        Me.CheckBox_Pressure.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Pressure.Location = New System.Drawing.Point(408, 5)
        Me.CheckBox_Pressure.Name = "CheckBox_Pressure"
        Me.CheckBox_Pressure.Size = New System.Drawing.Size(92, 22)
        Me.CheckBox_Pressure.TabIndex = 98
        Me.CheckBox_Pressure.Text = "PRESSURE"
        Me.CheckBox_Pressure.UseVisualStyleBackColor = True
        '
        'CheckBox_Altitude
        '
        Me.CheckBox_Altitude.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Altitude.Location = New System.Drawing.Point(408, 24)
        Me.CheckBox_Altitude.Name = "CheckBox_Altitude"
        Me.CheckBox_Altitude.Size = New System.Drawing.Size(83, 22)
        Me.CheckBox_Altitude.TabIndex = 100
        Me.CheckBox_Altitude.Text = "ALTITUDE"
        Me.CheckBox_Altitude.UseVisualStyleBackColor = True
        '
        'CheckBox_Speed
        '
        Me.CheckBox_Speed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Speed.Location = New System.Drawing.Point(408, 44)
        Me.CheckBox_Speed.Name = "CheckBox_Speed"
        Me.CheckBox_Speed.Size = New System.Drawing.Size(74, 22)
        Me.CheckBox_Speed.TabIndex = 102
        Me.CheckBox_Speed.Text = "SPEED"
        Me.CheckBox_Speed.UseVisualStyleBackColor = True
        '
        'Label_R1
        '
        Me.Label_R1.AutoSize = True
        Me.Label_R1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R1.Location = New System.Drawing.Point(941, 3)
        Me.Label_R1.Name = "Label_R1"
        Me.Label_R1.Size = New System.Drawing.Size(57, 13)
        Me.Label_R1.TabIndex = 119
        Me.Label_R1.Text = "R1=00000"
        Me.Label_R1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R2
        '
        Me.Label_R2.AutoSize = True
        Me.Label_R2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R2.Location = New System.Drawing.Point(1046, 3)
        Me.Label_R2.Name = "Label_R2"
        Me.Label_R2.Size = New System.Drawing.Size(57, 13)
        Me.Label_R2.TabIndex = 120
        Me.Label_R2.Text = "R2=00000"
        Me.Label_R2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R3
        '
        Me.Label_R3.AutoSize = True
        Me.Label_R3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R3.Location = New System.Drawing.Point(1151, 3)
        Me.Label_R3.Name = "Label_R3"
        Me.Label_R3.Size = New System.Drawing.Size(57, 13)
        Me.Label_R3.TabIndex = 121
        Me.Label_R3.Text = "R3=00000"
        Me.Label_R3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R4
        '
        Me.Label_R4.AutoSize = True
        Me.Label_R4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R4.Location = New System.Drawing.Point(1256, 3)
        Me.Label_R4.Name = "Label_R4"
        Me.Label_R4.Size = New System.Drawing.Size(57, 13)
        Me.Label_R4.TabIndex = 122
        Me.Label_R4.Text = "R4=00000"
        Me.Label_R4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R8
        '
        Me.Label_R8.AutoSize = True
        Me.Label_R8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R8.Location = New System.Drawing.Point(1256, 28)
        Me.Label_R8.Name = "Label_R8"
        Me.Label_R8.Size = New System.Drawing.Size(57, 13)
        Me.Label_R8.TabIndex = 128
        Me.Label_R8.Text = "R8=00000"
        Me.Label_R8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R7
        '
        Me.Label_R7.AutoSize = True
        Me.Label_R7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R7.Location = New System.Drawing.Point(1151, 28)
        Me.Label_R7.Name = "Label_R7"
        Me.Label_R7.Size = New System.Drawing.Size(57, 13)
        Me.Label_R7.TabIndex = 127
        Me.Label_R7.Text = "R7=00000"
        Me.Label_R7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R6
        '
        Me.Label_R6.AutoSize = True
        Me.Label_R6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R6.Location = New System.Drawing.Point(1046, 28)
        Me.Label_R6.Name = "Label_R6"
        Me.Label_R6.Size = New System.Drawing.Size(57, 13)
        Me.Label_R6.TabIndex = 126
        Me.Label_R6.Text = "R6=00000"
        Me.Label_R6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R5
        '
        Me.Label_R5.AutoSize = True
        Me.Label_R5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R5.Location = New System.Drawing.Point(941, 28)
        Me.Label_R5.Name = "Label_R5"
        Me.Label_R5.Size = New System.Drawing.Size(57, 13)
        Me.Label_R5.TabIndex = 125
        Me.Label_R5.Text = "R5=00000"
        Me.Label_R5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Kraw
        '
        Me.TextBox_Kraw.Location = New System.Drawing.Point(546, 9)
        Me.TextBox_Kraw.MaxLength = 6
        Me.TextBox_Kraw.Name = "TextBox_Kraw"
        Me.TextBox_Kraw.Size = New System.Drawing.Size(50, 20)
        Me.TextBox_Kraw.TabIndex = 134
        '
        'Label_Kraw
        '
        Me.Label_Kraw.AutoSize = True
        Me.Label_Kraw.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Kraw.Location = New System.Drawing.Point(510, 12)
        Me.Label_Kraw.Name = "Label_Kraw"
        Me.Label_Kraw.Size = New System.Drawing.Size(31, 13)
        Me.Label_Kraw.TabIndex = 133
        Me.Label_Kraw.Text = "Kraw"
        Me.Label_Kraw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Araw
        '
        Me.TextBox_Araw.Location = New System.Drawing.Point(546, 39)
        Me.TextBox_Araw.MaxLength = 6
        Me.TextBox_Araw.Name = "TextBox_Araw"
        Me.TextBox_Araw.Size = New System.Drawing.Size(50, 20)
        Me.TextBox_Araw.TabIndex = 136
        '
        'Label_Araw
        '
        Me.Label_Araw.AutoSize = True
        Me.Label_Araw.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Araw.Location = New System.Drawing.Point(510, 42)
        Me.Label_Araw.Name = "Label_Araw"
        Me.Label_Araw.Size = New System.Drawing.Size(31, 13)
        Me.Label_Araw.TabIndex = 135
        Me.Label_Araw.Text = "Araw"
        Me.Label_Araw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R9
        '
        Me.Label_R9.AutoSize = True
        Me.Label_R9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R9.Location = New System.Drawing.Point(941, 53)
        Me.Label_R9.Name = "Label_R9"
        Me.Label_R9.Size = New System.Drawing.Size(57, 13)
        Me.Label_R9.TabIndex = 138
        Me.Label_R9.Text = "R9=00000"
        Me.Label_R9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R10
        '
        Me.Label_R10.AutoSize = True
        Me.Label_R10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R10.Location = New System.Drawing.Point(1046, 53)
        Me.Label_R10.Name = "Label_R10"
        Me.Label_R10.Size = New System.Drawing.Size(63, 13)
        Me.Label_R10.TabIndex = 139
        Me.Label_R10.Text = "R10=00000"
        Me.Label_R10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R11
        '
        Me.Label_R11.AutoSize = True
        Me.Label_R11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R11.Location = New System.Drawing.Point(1151, 53)
        Me.Label_R11.Name = "Label_R11"
        Me.Label_R11.Size = New System.Drawing.Size(63, 13)
        Me.Label_R11.TabIndex = 140
        Me.Label_R11.Text = "R11=00000"
        Me.Label_R11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_R12
        '
        Me.Label_R12.AutoSize = True
        Me.Label_R12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_R12.Location = New System.Drawing.Point(1256, 53)
        Me.Label_R12.Name = "Label_R12"
        Me.Label_R12.Size = New System.Drawing.Size(63, 13)
        Me.Label_R12.TabIndex = 141
        Me.Label_R12.Text = "R12=00000"
        Me.Label_R12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox_X_MagorGrid
        '
        Me.CheckBox_X_MagorGrid.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_X_MagorGrid.Location = New System.Drawing.Point(821, 8)
        Me.CheckBox_X_MagorGrid.Name = "CheckBox_X_MagorGrid"
        Me.CheckBox_X_MagorGrid.Size = New System.Drawing.Size(50, 22)
        Me.CheckBox_X_MagorGrid.TabIndex = 147
        Me.CheckBox_X_MagorGrid.Text = "XMg"
        Me.CheckBox_X_MagorGrid.UseVisualStyleBackColor = True
        '
        'CheckBox_X_MinorGrid
        '
        Me.CheckBox_X_MinorGrid.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_X_MinorGrid.Location = New System.Drawing.Point(877, 8)
        Me.CheckBox_X_MinorGrid.Name = "CheckBox_X_MinorGrid"
        Me.CheckBox_X_MinorGrid.Size = New System.Drawing.Size(50, 22)
        Me.CheckBox_X_MinorGrid.TabIndex = 148
        Me.CheckBox_X_MinorGrid.Text = "Xmg"
        Me.CheckBox_X_MinorGrid.UseVisualStyleBackColor = True
        '
        'CheckBox_Y_MagorGrid
        '
        Me.CheckBox_Y_MagorGrid.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Y_MagorGrid.Location = New System.Drawing.Point(821, 39)
        Me.CheckBox_Y_MagorGrid.Name = "CheckBox_Y_MagorGrid"
        Me.CheckBox_Y_MagorGrid.Size = New System.Drawing.Size(50, 22)
        Me.CheckBox_Y_MagorGrid.TabIndex = 149
        Me.CheckBox_Y_MagorGrid.Text = "YMg"
        Me.CheckBox_Y_MagorGrid.UseVisualStyleBackColor = True
        '
        'CheckBox_Y_MinorGrid
        '
        Me.CheckBox_Y_MinorGrid.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Y_MinorGrid.Location = New System.Drawing.Point(877, 39)
        Me.CheckBox_Y_MinorGrid.Name = "CheckBox_Y_MinorGrid"
        Me.CheckBox_Y_MinorGrid.Size = New System.Drawing.Size(50, 22)
        Me.CheckBox_Y_MinorGrid.TabIndex = 150
        Me.CheckBox_Y_MinorGrid.Text = "Ymg"
        Me.CheckBox_Y_MinorGrid.UseVisualStyleBackColor = True
        '
        'Button_Image
        '
        Me.Button_Image.BackColor = System.Drawing.Color.White
        Me.Button_Image.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_Image.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.Button_Image.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button_Image.Location = New System.Drawing.Point(332, 37)
        Me.Button_Image.Name = "Button_Image"
        Me.Button_Image.Size = New System.Drawing.Size(53, 22)
        Me.Button_Image.TabIndex = 153
        Me.Button_Image.Text = "IMG"
        Me.Button_Image.UseVisualStyleBackColor = False
        '
        'RadioButton_Real_Time
        '
        Me.RadioButton_Real_Time.AutoSize = True
        Me.RadioButton_Real_Time.BackColor = System.Drawing.Color.Navy
        Me.RadioButton_Real_Time.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.RadioButton_Real_Time.Location = New System.Drawing.Point(15, 80)
        Me.RadioButton_Real_Time.Name = "RadioButton_Real_Time"
        Me.RadioButton_Real_Time.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton_Real_Time.TabIndex = 155
        Me.RadioButton_Real_Time.TabStop = True
        Me.RadioButton_Real_Time.Text = "REAL TIME"
        Me.RadioButton_Real_Time.UseVisualStyleBackColor = False
        '
        'RadioButton_Off_Line
        '
        Me.RadioButton_Off_Line.AutoSize = True
        Me.RadioButton_Off_Line.BackColor = System.Drawing.Color.Navy
        Me.RadioButton_Off_Line.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.RadioButton_Off_Line.Location = New System.Drawing.Point(107, 80)
        Me.RadioButton_Off_Line.Name = "RadioButton_Off_Line"
        Me.RadioButton_Off_Line.Size = New System.Drawing.Size(72, 17)
        Me.RadioButton_Off_Line.TabIndex = 156
        Me.RadioButton_Off_Line.TabStop = True
        Me.RadioButton_Off_Line.Text = "OFF LINE"
        Me.RadioButton_Off_Line.UseVisualStyleBackColor = False
        '
        'RadioButton_DL_Data
        '
        Me.RadioButton_DL_Data.AutoSize = True
        Me.RadioButton_DL_Data.BackColor = System.Drawing.Color.Navy
        Me.RadioButton_DL_Data.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.RadioButton_DL_Data.Location = New System.Drawing.Point(15, 112)
        Me.RadioButton_DL_Data.Name = "RadioButton_DL_Data"
        Me.RadioButton_DL_Data.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton_DL_Data.TabIndex = 157
        Me.RadioButton_DL_Data.TabStop = True
        Me.RadioButton_DL_Data.Text = "DL DATA"
        Me.RadioButton_DL_Data.UseVisualStyleBackColor = False
        '
        'RadioButton_Format
        '
        Me.RadioButton_Format.AutoSize = True
        Me.RadioButton_Format.BackColor = System.Drawing.Color.Navy
        Me.RadioButton_Format.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.RadioButton_Format.Location = New System.Drawing.Point(107, 112)
        Me.RadioButton_Format.Name = "RadioButton_Format"
        Me.RadioButton_Format.Size = New System.Drawing.Size(70, 17)
        Me.RadioButton_Format.TabIndex = 158
        Me.RadioButton_Format.TabStop = True
        Me.RadioButton_Format.Text = "FORMAT"
        Me.RadioButton_Format.UseVisualStyleBackColor = False
        '
        'TextBox_Output
        '
        Me.TextBox_Output.BackColor = System.Drawing.Color.Navy
        Me.TextBox_Output.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox_Output.Location = New System.Drawing.Point(5, 474)
        Me.TextBox_Output.MaxLength = 1000000000
        Me.TextBox_Output.Multiline = True
        Me.TextBox_Output.Name = "TextBox_Output"
        Me.TextBox_Output.ReadOnly = True
        Me.TextBox_Output.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Output.Size = New System.Drawing.Size(198, 244)
        Me.TextBox_Output.TabIndex = 159
        Me.TextBox_Output.WordWrap = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape4, Me.RectangleShape3, Me.RectangleShape2, Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1353, 725)
        Me.ShapeContainer1.TabIndex = 160
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape4
        '
        Me.RectangleShape4.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.RectangleShape4.Location = New System.Drawing.Point(500, -1)
        Me.RectangleShape4.Name = "RectangleShape4"
        Me.RectangleShape4.Size = New System.Drawing.Size(427, 68)
        '
        'RectangleShape3
        '
        Me.RectangleShape3.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.RectangleShape3.Location = New System.Drawing.Point(-2, -1)
        Me.RectangleShape3.Name = "RectangleShape3"
        Me.RectangleShape3.Size = New System.Drawing.Size(208, 136)
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.RectangleShape2.Location = New System.Drawing.Point(206, 67)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(1149, 660)
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.RectangleShape1.Location = New System.Drawing.Point(-2, -1)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(208, 727)
        '
        'GARVEVEL_APP
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(1353, 725)
        Me.Controls.Add(Me.TextBox_Input)
        Me.Controls.Add(Me.TextBox_Output)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Label_R8)
        Me.Controls.Add(Me.Label_R10)
        Me.Controls.Add(Me.RadioButton_Format)
        Me.Controls.Add(Me.Label_R11)
        Me.Controls.Add(Me.TextBox_Xmin)
        Me.Controls.Add(Me.Label_R9)
        Me.Controls.Add(Me.RadioButton_DL_Data)
        Me.Controls.Add(Me.Label_R12)
        Me.Controls.Add(Me.Label_Xmax)
        Me.Controls.Add(Me.Label_R1)
        Me.Controls.Add(Me.RadioButton_Off_Line)
        Me.Controls.Add(Me.Button_Plot)
        Me.Controls.Add(Me.Label_R7)
        Me.Controls.Add(Me.Button_Small_Altimeter)
        Me.Controls.Add(Me.RadioButton_Real_Time)
        Me.Controls.Add(Me.Button_Apply)
        Me.Controls.Add(Me.Label_Xmin)
        Me.Controls.Add(Me.Label_R2)
        Me.Controls.Add(Me.Button_Image)
        Me.Controls.Add(Me.Button_Open)
        Me.Controls.Add(Me.TextBox_Xmax)
        Me.Controls.Add(Me.TextBox_Araw)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label_R6)
        Me.Controls.Add(Me.Label_R3)
        Me.Controls.Add(Me.CheckBox_Pressure)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Clear_Input_output)
        Me.Controls.Add(Me.Label_Araw)
        Me.Controls.Add(Me.CheckBox_Y_MinorGrid)
        Me.Controls.Add(Me.Button_Reset)
        Me.Controls.Add(Me.Label_Ymin)
        Me.Controls.Add(Me.Label_R4)
        Me.Controls.Add(Me.CheckBox_Y_MagorGrid)
        Me.Controls.Add(Me.Label_Status)
        Me.Controls.Add(Me.Label_R5)
        Me.Controls.Add(Me.TextBox_Kraw)
        Me.Controls.Add(Me.CheckBox_Altitude)
        Me.Controls.Add(Me.CheckBox_Speed)
        Me.Controls.Add(Me.TextBox_Ymin)
        Me.Controls.Add(Me.TextBox_Ymax)
        Me.Controls.Add(Me.CheckBox_X_MinorGrid)
        Me.Controls.Add(Me.Label_Kraw)
        Me.Controls.Add(Me.Label_Ymax)
        Me.Controls.Add(Me.CheckBox_X_MagorGrid)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GARVEVEL_APP"
        Me.Text = "GARVEVEL SMALL ALTIMETER   (John Sample ©) "
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_Input As System.Windows.Forms.TextBox
    Friend WithEvents Label_Status As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Open As System.Windows.Forms.Button
    Friend WithEvents Button_Plot As System.Windows.Forms.Button
    Friend WithEvents Button_Apply As System.Windows.Forms.Button
    Friend WithEvents Button_Small_Altimeter As System.Windows.Forms.Button
    Friend WithEvents Button_Clear_Input_output As System.Windows.Forms.Button
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label_Xmin As System.Windows.Forms.Label
    Friend WithEvents TextBox_Xmin As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Xmax As System.Windows.Forms.TextBox
    Friend WithEvents Label_Xmax As System.Windows.Forms.Label
    Friend WithEvents TextBox_Ymin As System.Windows.Forms.TextBox
    Friend WithEvents Label_Ymin As System.Windows.Forms.Label
    Friend WithEvents TextBox_Ymax As System.Windows.Forms.TextBox
    Friend WithEvents Label_Ymax As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button_Reset As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Pressure As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Altitude As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Speed As System.Windows.Forms.CheckBox
    Friend WithEvents Label_R1 As System.Windows.Forms.Label
    Friend WithEvents Label_R2 As System.Windows.Forms.Label
    Friend WithEvents Label_R3 As System.Windows.Forms.Label
    Friend WithEvents Label_R4 As System.Windows.Forms.Label
    Friend WithEvents Label_R8 As System.Windows.Forms.Label
    Friend WithEvents Label_R7 As System.Windows.Forms.Label
    Friend WithEvents Label_R6 As System.Windows.Forms.Label
    Friend WithEvents Label_R5 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Kraw As System.Windows.Forms.TextBox
    Friend WithEvents Label_Kraw As System.Windows.Forms.Label
    Friend WithEvents TextBox_Araw As System.Windows.Forms.TextBox
    Friend WithEvents Label_Araw As System.Windows.Forms.Label
    Friend WithEvents Label_R9 As System.Windows.Forms.Label
    Friend WithEvents Label_R10 As System.Windows.Forms.Label
    Friend WithEvents Label_R11 As System.Windows.Forms.Label
    Friend WithEvents Label_R12 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_X_MagorGrid As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_X_MinorGrid As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Y_MagorGrid As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Y_MinorGrid As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Image As System.Windows.Forms.Button
    Friend WithEvents RadioButton_Real_Time As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Off_Line As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_DL_Data As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Format As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_Output As System.Windows.Forms.TextBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape4 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape

End Class
