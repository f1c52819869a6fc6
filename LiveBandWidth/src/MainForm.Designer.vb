Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents miClose As System.Windows.Forms.MenuItem
    Friend WithEvents DomainName As System.Windows.Forms.ColumnHeader
    Friend WithEvents DomainID As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvDomainsData As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Domainlist As System.Windows.Forms.TabPage
    Friend WithEvents Charts As System.Windows.Forms.TabPage
    Friend WithEvents Chart1 As Dundas.Charting.WinControl.Chart
    Friend WithEvents cmbDomains As System.Windows.Forms.ComboBox
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LogPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents LoggingEnable As System.Windows.Forms.ColumnHeader
    Friend WithEvents scbytes As System.Windows.Forms.ColumnHeader
    Friend WithEvents LogFormat As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lblEval As System.Windows.Forms.Label
    Friend WithEvents ChartsM As System.Windows.Forms.TabPage
    Friend WithEvents btnDisplayMonth As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpStartMonth As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEndMonth As System.Windows.Forms.DateTimePicker
    Friend WithEvents Chart2 As Dundas.Charting.WinControl.Chart
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Dim ChartArea1 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea()
        Dim Series1 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series()
        Dim ChartArea2 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea()
        Dim Series2 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.miClose = New System.Windows.Forms.MenuItem()
        Me.MenuSettings = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.lvDomainsData = New System.Windows.Forms.ListView()
        Me.DomainName = New System.Windows.Forms.ColumnHeader()
        Me.LoggingEnable = New System.Windows.Forms.ColumnHeader()
        Me.DomainID = New System.Windows.Forms.ColumnHeader()
        Me.scbytes = New System.Windows.Forms.ColumnHeader()
        Me.LogFormat = New System.Windows.Forms.ColumnHeader()
        Me.LogPath = New System.Windows.Forms.ColumnHeader()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Domainlist = New System.Windows.Forms.TabPage()
        Me.lblEval = New System.Windows.Forms.Label()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.Charts = New System.Windows.Forms.TabPage()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDisplay = New System.Windows.Forms.Button()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.cmbDomains = New System.Windows.Forms.ComboBox()
        Me.Chart1 = New Dundas.Charting.WinControl.Chart()
        Me.ChartsM = New System.Windows.Forms.TabPage()
        Me.Chart2 = New Dundas.Charting.WinControl.Chart()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpEndMonth = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartMonth = New System.Windows.Forms.DateTimePicker()
        Me.btnDisplayMonth = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.TabControl1.SuspendLayout()
        Me.Domainlist.SuspendLayout()
        Me.Charts.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChartsM.SuspendLayout()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuSettings, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.miClose})
        Me.MenuItem1.Text = "File"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "Analyze..."
        '
        'miClose
        '
        Me.miClose.Index = 1
        Me.miClose.Text = "Exit"
        '
        'MenuSettings
        '
        Me.MenuSettings.Index = 1
        Me.MenuSettings.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3})
        Me.MenuSettings.Text = "Settings"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "Global settings"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem2, Me.MenuItem6, Me.MenuItem8})
        Me.MenuItem4.Text = "Help"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.Text = "About..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Register..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "Help Topics..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "Buy now!"
        '
        'lvDomainsData
        '
        Me.lvDomainsData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DomainName, Me.LoggingEnable, Me.DomainID, Me.scbytes, Me.LogFormat, Me.LogPath})
        Me.lvDomainsData.GridLines = True
        Me.lvDomainsData.Location = New System.Drawing.Point(8, 24)
        Me.lvDomainsData.Name = "lvDomainsData"
        Me.lvDomainsData.Size = New System.Drawing.Size(824, 384)
        Me.lvDomainsData.TabIndex = 0
        Me.lvDomainsData.View = System.Windows.Forms.View.Details
        '
        'DomainName
        '
        Me.DomainName.Text = "Web Sites"
        Me.DomainName.Width = 199
        '
        'LoggingEnable
        '
        Me.LoggingEnable.Text = "Logging Enabled"
        Me.LoggingEnable.Width = 90
        '
        'DomainID
        '
        Me.DomainID.Text = "Identifier"
        Me.DomainID.Width = 70
        '
        'scbytes
        '
        Me.scbytes.Text = "sc-bytes"
        '
        'LogFormat
        '
        Me.LogFormat.Text = "Active log format"
        Me.LogFormat.Width = 150
        '
        'LogPath
        '
        Me.LogPath.Text = "Log file directory"
        Me.LogPath.Width = 494
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(496, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Double click on a web site name to set its options. (items marked in red will not" & _
        " provide any data)"
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(8, 416)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(96, 23)
        Me.btnExecute.TabIndex = 2
        Me.btnExecute.Text = "Analyze..."
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Domainlist)
        Me.TabControl1.Controls.Add(Me.Charts)
        Me.TabControl1.Controls.Add(Me.ChartsM)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(15, 3)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(848, 472)
        Me.TabControl1.TabIndex = 3
        '
        'Domainlist
        '
        Me.Domainlist.Controls.Add(Me.lblEval)
        Me.Domainlist.Controls.Add(Me.lblLoading)
        Me.Domainlist.Controls.Add(Me.lvDomainsData)
        Me.Domainlist.Controls.Add(Me.Label1)
        Me.Domainlist.Controls.Add(Me.btnExecute)
        Me.Domainlist.Location = New System.Drawing.Point(4, 22)
        Me.Domainlist.Name = "Domainlist"
        Me.Domainlist.Size = New System.Drawing.Size(840, 446)
        Me.Domainlist.TabIndex = 0
        Me.Domainlist.Text = "Web Sites list"
        '
        'lblEval
        '
        Me.lblEval.ForeColor = System.Drawing.Color.Red
        Me.lblEval.Location = New System.Drawing.Point(560, 8)
        Me.lblEval.Name = "lblEval"
        Me.lblEval.Size = New System.Drawing.Size(248, 16)
        Me.lblEval.TabIndex = 4
        Me.lblEval.Text = "Evaluation:"
        Me.lblEval.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLoading
        '
        Me.lblLoading.BackColor = System.Drawing.Color.White
        Me.lblLoading.Image = CType(resources.GetObject("lblLoading.Image"), System.Drawing.Image)
        Me.lblLoading.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblLoading.Location = New System.Drawing.Point(336, 152)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(176, 40)
        Me.lblLoading.TabIndex = 3
        Me.lblLoading.Text = "   Loading websites. Please wait..."
        '
        'Charts
        '
        Me.Charts.Controls.Add(Me.chkAll)
        Me.Charts.Controls.Add(Me.Label4)
        Me.Charts.Controls.Add(Me.Label3)
        Me.Charts.Controls.Add(Me.Label2)
        Me.Charts.Controls.Add(Me.btnDisplay)
        Me.Charts.Controls.Add(Me.dtpEndDate)
        Me.Charts.Controls.Add(Me.dtpStartDate)
        Me.Charts.Controls.Add(Me.cmbDomains)
        Me.Charts.Controls.Add(Me.Chart1)
        Me.Charts.Location = New System.Drawing.Point(4, 22)
        Me.Charts.Name = "Charts"
        Me.Charts.Size = New System.Drawing.Size(840, 446)
        Me.Charts.TabIndex = 1
        Me.Charts.Text = "Daily charts "
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(608, 30)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.TabIndex = 11
        Me.chkAll.Text = "All Web sites"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(184, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Start date:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(392, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "End date:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Choose web site::"
        '
        'btnDisplay
        '
        Me.btnDisplay.Location = New System.Drawing.Point(728, 32)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(88, 20)
        Me.btnDisplay.TabIndex = 7
        Me.btnDisplay.Text = "Display chart"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDate.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.dtpEndDate.Location = New System.Drawing.Point(392, 32)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.TabIndex = 6
        Me.dtpEndDate.Value = New Date(2006, 4, 25, 0, 0, 0, 0)
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.dtpStartDate.Location = New System.Drawing.Point(184, 32)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.TabIndex = 5
        Me.dtpStartDate.Value = New Date(2006, 4, 25, 0, 0, 0, 0)
        '
        'cmbDomains
        '
        Me.cmbDomains.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDomains.Location = New System.Drawing.Point(24, 32)
        Me.cmbDomains.Name = "cmbDomains"
        Me.cmbDomains.Size = New System.Drawing.Size(152, 21)
        Me.cmbDomains.TabIndex = 4
        '
        'Chart1
        '
        Me.Chart1.BorderSkin.FrameBackColor = System.Drawing.Color.DarkGray
        Me.Chart1.BorderSkin.PageColor = System.Drawing.SystemColors.Control
        Me.Chart1.BorderSkin.SkinStyle = Dundas.Charting.WinControl.BorderSkinStyle.FrameThin3
        ChartArea1.Area3DStyle.Enable3D = True
        ChartArea1.Area3DStyle.Light = Dundas.Charting.WinControl.LightStyle.Realistic
        ChartArea1.AxisX.LabelStyle.Interval = 0
        ChartArea1.AxisX.LabelStyle.IntervalOffset = 0
        ChartArea1.AxisX.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX.MajorGrid.Interval = 0
        ChartArea1.AxisX.MajorGrid.IntervalOffset = 0
        ChartArea1.AxisX.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX.MajorTickMark.Interval = 0
        ChartArea1.AxisX.MajorTickMark.IntervalOffset = 0
        ChartArea1.AxisX.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX.MajorTickMark.Style = Dundas.Charting.WinControl.TickMarkStyle.Inside
        ChartArea1.AxisX.Title = "Date"
        ChartArea1.AxisX2.LabelStyle.Interval = 0
        ChartArea1.AxisX2.LabelStyle.IntervalOffset = 0
        ChartArea1.AxisX2.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX2.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX2.MajorGrid.Interval = 0
        ChartArea1.AxisX2.MajorGrid.IntervalOffset = 0
        ChartArea1.AxisX2.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX2.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX2.MajorTickMark.Interval = 0
        ChartArea1.AxisX2.MajorTickMark.IntervalOffset = 0
        ChartArea1.AxisX2.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisX2.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.Interlaced = True
        ChartArea1.AxisY.LabelStyle.Format = "N2"
        ChartArea1.AxisY.LabelStyle.Interval = 0
        ChartArea1.AxisY.LabelStyle.IntervalOffset = 0
        ChartArea1.AxisY.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.MajorGrid.Interval = 0
        ChartArea1.AxisY.MajorGrid.IntervalOffset = 0
        ChartArea1.AxisY.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.MajorTickMark.Interval = 0
        ChartArea1.AxisY.MajorTickMark.IntervalOffset = 0
        ChartArea1.AxisY.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY.StartFromZero = False
        ChartArea1.AxisY.Title = "Total BandWidth (MB)"
        ChartArea1.AxisY2.LabelStyle.Interval = 0
        ChartArea1.AxisY2.LabelStyle.IntervalOffset = 0
        ChartArea1.AxisY2.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY2.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY2.MajorGrid.Interval = 0
        ChartArea1.AxisY2.MajorGrid.IntervalOffset = 0
        ChartArea1.AxisY2.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY2.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY2.MajorTickMark.Interval = 0
        ChartArea1.AxisY2.MajorTickMark.IntervalOffset = 0
        ChartArea1.AxisY2.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.AxisY2.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea1.Name = "Default"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.ChartData = ""
        Me.Chart1.Legend.Docking = Dundas.Charting.WinControl.LegendDocking.Top
        Me.Chart1.Legend.Enabled = False
        Me.Chart1.Location = New System.Drawing.Point(24, 64)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Palette = CType(5, Dundas.Charting.WinControl.ChartColorPalette)
        Series1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series1.Color = System.Drawing.Color.LimeGreen
        Series1.CustomAttributes = "DrawingStyle=Cylinder"
        Series1.FontAngle = 90
        Series1.Name = "Daily total"
        Series1.ShadowOffset = 1
        Series1.ShowLabelAsValue = True
        Series1.XValueType = Dundas.Charting.WinControl.ChartValueTypes.DateTime
        Series1.YValueType = Dundas.Charting.WinControl.ChartValueTypes.Double
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(800, 376)
        Me.Chart1.TabIndex = 3
        Me.Chart1.Title = "Bandwidth summary"
        Me.Chart1.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Chart1.Visible = False
        '
        'ChartsM
        '
        Me.ChartsM.Controls.Add(Me.Chart2)
        Me.ChartsM.Controls.Add(Me.Label5)
        Me.ChartsM.Controls.Add(Me.Label6)
        Me.ChartsM.Controls.Add(Me.dtpEndMonth)
        Me.ChartsM.Controls.Add(Me.dtpStartMonth)
        Me.ChartsM.Controls.Add(Me.btnDisplayMonth)
        Me.ChartsM.Location = New System.Drawing.Point(4, 22)
        Me.ChartsM.Name = "ChartsM"
        Me.ChartsM.Size = New System.Drawing.Size(840, 446)
        Me.ChartsM.TabIndex = 2
        Me.ChartsM.Text = "Monthly charts  "
        '
        'Chart2
        '
        Me.Chart2.BorderSkin.FrameBackColor = System.Drawing.Color.DarkGray
        Me.Chart2.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.Gray
        Me.Chart2.BorderSkin.PageColor = System.Drawing.SystemColors.Control
        Me.Chart2.BorderSkin.SkinStyle = Dundas.Charting.WinControl.BorderSkinStyle.FrameThin3
        ChartArea2.AxisX.Interlaced = True
        ChartArea2.AxisX.LabelsAutoFit = False
        ChartArea2.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisX.ScrollBar.ButtonColor = System.Drawing.Color.Silver
        ChartArea2.AxisX.ScrollBar.Buttons = Dundas.Charting.WinControl.ScrollBarButtonStyle.SmallScroll
        ChartArea2.AxisX.View.Position = 10.0R
        ChartArea2.AxisX.View.Size = 50.0R
        ChartArea2.AxisY.LabelsAutoFit = False
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea2.AxisY.Title = "Total bandwidth (MB)"
        ChartArea2.BackColor = System.Drawing.Color.WhiteSmoke
        ChartArea2.BackGradientEndColor = System.Drawing.Color.Gainsboro
        ChartArea2.BackGradientType = Dundas.Charting.WinControl.GradientType.Center
        ChartArea2.CursorX.AutoScroll = False
        ChartArea2.CursorX.LineColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        ChartArea2.CursorX.SelectionColor = System.Drawing.Color.Gray
        ChartArea2.CursorX.UserEnabled = True
        ChartArea2.CursorX.UserSelection = True
        ChartArea2.InnerPlotPosition.Auto = False
        ChartArea2.InnerPlotPosition.Height = 85.0!
        ChartArea2.InnerPlotPosition.Width = 84.0!
        ChartArea2.InnerPlotPosition.X = 14.0!
        ChartArea2.InnerPlotPosition.Y = 5.0!
        ChartArea2.Name = "Default"
        ChartArea2.Position.Auto = False
        ChartArea2.Position.Height = 73.0!
        ChartArea2.Position.Width = 90.0!
        ChartArea2.Position.X = 3.0!
        ChartArea2.Position.Y = 11.0!
        ChartArea2.ShadowOffset = 3
        Me.Chart2.ChartAreas.Add(ChartArea2)
        Me.Chart2.ChartData = ""
        Me.Chart2.Legend.Enabled = False
        Me.Chart2.Location = New System.Drawing.Point(24, 64)
        Me.Chart2.Name = "Chart2"
        Me.Chart2.Palette = CType(5, Dundas.Charting.WinControl.ChartColorPalette)
        Series2.BackGradientEndColor = System.Drawing.Color.Green
        Series2.BackGradientType = Dundas.Charting.WinControl.GradientType.DiagonalLeft
        Series2.BorderColor = System.Drawing.Color.Black
        Series2.Color = System.Drawing.Color.LimeGreen
        Series2.Name = "Default"
        Series2.ShadowOffset = 2
        Series2.ShowLabelAsValue = True
        Me.Chart2.Series.Add(Series2)
        Me.Chart2.Size = New System.Drawing.Size(800, 376)
        Me.Chart2.TabIndex = 18
        Me.Chart2.Title = "Bandwidth summary"
        Me.Chart2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 15)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Start date:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(200, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 15)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "End date:"
        '
        'dtpEndMonth
        '
        Me.dtpEndMonth.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndMonth.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.dtpEndMonth.Location = New System.Drawing.Point(200, 32)
        Me.dtpEndMonth.Name = "dtpEndMonth"
        Me.dtpEndMonth.Size = New System.Drawing.Size(160, 20)
        Me.dtpEndMonth.TabIndex = 15
        Me.dtpEndMonth.Value = New Date(2006, 4, 25, 0, 0, 0, 0)
        '
        'dtpStartMonth
        '
        Me.dtpStartMonth.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartMonth.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.dtpStartMonth.Location = New System.Drawing.Point(24, 32)
        Me.dtpStartMonth.Name = "dtpStartMonth"
        Me.dtpStartMonth.Size = New System.Drawing.Size(152, 20)
        Me.dtpStartMonth.TabIndex = 14
        Me.dtpStartMonth.Value = New Date(2006, 4, 25, 0, 0, 0, 0)
        '
        'btnDisplayMonth
        '
        Me.btnDisplayMonth.Location = New System.Drawing.Point(376, 32)
        Me.btnDisplayMonth.Name = "btnDisplayMonth"
        Me.btnDisplayMonth.Size = New System.Drawing.Size(88, 20)
        Me.btnDisplayMonth.TabIndex = 13
        Me.btnDisplayMonth.Text = "Display chart"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 485)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(872, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 4
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Width = 150
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Width = 450
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Width = 278
        '
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(872, 507)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LiveBandWidth 2.0"
        Me.TabControl1.ResumeLayout(False)
        Me.Domainlist.ResumeLayout(False)
        Me.Charts.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChartsM.ResumeLayout(False)
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
