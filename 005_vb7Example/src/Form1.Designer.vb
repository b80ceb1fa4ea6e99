Imports AxspsnifferLib

Partial Class Form1
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents ComboBoxPort As System.Windows.Forms.ComboBox
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents LabelStatus As System.Windows.Forms.Label
	Friend WithEvents LabelBaudrate As System.Windows.Forms.Label
	Friend WithEvents LabelDatabits As System.Windows.Forms.Label
	Friend WithEvents LabelStopbits As System.Windows.Forms.Label
	Friend WithEvents LabelParity As System.Windows.Forms.Label
	Friend WithEvents LabelFlow As System.Windows.Forms.Label
	Friend WithEvents LabelRit As System.Windows.Forms.Label
	Friend WithEvents LabelRttm As System.Windows.Forms.Label
	Friend WithEvents LabelRttc As System.Windows.Forms.Label
	Friend WithEvents LabelWttm As System.Windows.Forms.Label
	Friend WithEvents LabelWttc As System.Windows.Forms.Label
	Friend WithEvents LabelCts As System.Windows.Forms.Label
	Friend WithEvents LabelRts As System.Windows.Forms.Label
	Friend WithEvents LabelDsr As System.Windows.Forms.Label
	Friend WithEvents LabelDtr As System.Windows.Forms.Label
	Friend WithEvents LabelDcd As System.Windows.Forms.Label
	Friend WithEvents LabelSent As System.Windows.Forms.Label
	Friend WithEvents LabelRecv As System.Windows.Forms.Label
	Friend WithEvents TextLog As System.Windows.Forms.TextBox
	Friend WithEvents AxSerialPortMonitorAx1 As AxspsnifferLib.AxSerialPortMonitorAx

	' NOTE: The following procedure is required by the Windows Form Designer
	' It can be modified using the Windows Form Designer.  
	' Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.ComboBoxPort = New System.Windows.Forms.ComboBox()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.LabelWttc = New System.Windows.Forms.Label()
		Me.LabelWttm = New System.Windows.Forms.Label()
		Me.LabelRttc = New System.Windows.Forms.Label()
		Me.LabelRttm = New System.Windows.Forms.Label()
		Me.LabelRit = New System.Windows.Forms.Label()
		Me.LabelFlow = New System.Windows.Forms.Label()
		Me.LabelParity = New System.Windows.Forms.Label()
		Me.LabelStopbits = New System.Windows.Forms.Label()
		Me.LabelDatabits = New System.Windows.Forms.Label()
		Me.LabelBaudrate = New System.Windows.Forms.Label()
		Me.LabelStatus = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.LabelDcd = New System.Windows.Forms.Label()
		Me.LabelDtr = New System.Windows.Forms.Label()
		Me.LabelDsr = New System.Windows.Forms.Label()
		Me.LabelRts = New System.Windows.Forms.Label()
		Me.LabelCts = New System.Windows.Forms.Label()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.LabelRecv = New System.Windows.Forms.Label()
		Me.LabelSent = New System.Windows.Forms.Label()
		Me.Label36 = New System.Windows.Forms.Label()
		Me.Label35 = New System.Windows.Forms.Label()
		Me.TextLog = New System.Windows.Forms.TextBox()
		Me.Button2 = New System.Windows.Forms.Button()
		Me.Button3 = New System.Windows.Forms.Button()
		Me.AxSerialPortMonitorAx1 = New AxspsnifferLib.AxSerialPortMonitorAx()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		CType(Me.AxSerialPortMonitorAx1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(405, 69)
		Me.PictureBox1.TabIndex = 0
		Me.PictureBox1.TabStop = False
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 72)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(384, 88)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(368, 64)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = resources.GetString("Label1.Text")
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(8, 174)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(90, 13)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Select port name:"
		'
		'ComboBoxPort
		'
		Me.ComboBoxPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBoxPort.Location = New System.Drawing.Point(104, 170)
		Me.ComboBoxPort.Name = "ComboBoxPort"
		Me.ComboBoxPort.Size = New System.Drawing.Size(152, 21)
		Me.ComboBoxPort.TabIndex = 3
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(264, 168)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(128, 24)
		Me.Button1.TabIndex = 4
		Me.Button1.Text = "Start sniffing"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.LabelWttc)
		Me.GroupBox2.Controls.Add(Me.LabelWttm)
		Me.GroupBox2.Controls.Add(Me.LabelRttc)
		Me.GroupBox2.Controls.Add(Me.LabelRttm)
		Me.GroupBox2.Controls.Add(Me.LabelRit)
		Me.GroupBox2.Controls.Add(Me.LabelFlow)
		Me.GroupBox2.Controls.Add(Me.LabelParity)
		Me.GroupBox2.Controls.Add(Me.LabelStopbits)
		Me.GroupBox2.Controls.Add(Me.LabelDatabits)
		Me.GroupBox2.Controls.Add(Me.LabelBaudrate)
		Me.GroupBox2.Controls.Add(Me.LabelStatus)
		Me.GroupBox2.Controls.Add(Me.Label13)
		Me.GroupBox2.Controls.Add(Me.Label12)
		Me.GroupBox2.Controls.Add(Me.Label11)
		Me.GroupBox2.Controls.Add(Me.Label10)
		Me.GroupBox2.Controls.Add(Me.Label9)
		Me.GroupBox2.Controls.Add(Me.Label8)
		Me.GroupBox2.Controls.Add(Me.Label7)
		Me.GroupBox2.Controls.Add(Me.Label6)
		Me.GroupBox2.Controls.Add(Me.Label5)
		Me.GroupBox2.Controls.Add(Me.Label4)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 200)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(240, 128)
		Me.GroupBox2.TabIndex = 5
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Port details"
		'
		'LabelWttc
		'
		Me.LabelWttc.Location = New System.Drawing.Point(176, 88)
		Me.LabelWttc.Name = "LabelWttc"
		Me.LabelWttc.Size = New System.Drawing.Size(56, 16)
		Me.LabelWttc.TabIndex = 21
		Me.LabelWttc.Text = "Unknown"
		'
		'LabelWttm
		'
		Me.LabelWttm.Location = New System.Drawing.Point(176, 72)
		Me.LabelWttm.Name = "LabelWttm"
		Me.LabelWttm.Size = New System.Drawing.Size(56, 16)
		Me.LabelWttm.TabIndex = 20
		Me.LabelWttm.Text = "Unknown"
		'
		'LabelRttc
		'
		Me.LabelRttc.Location = New System.Drawing.Point(176, 56)
		Me.LabelRttc.Name = "LabelRttc"
		Me.LabelRttc.Size = New System.Drawing.Size(56, 16)
		Me.LabelRttc.TabIndex = 19
		Me.LabelRttc.Text = "Unknown"
		'
		'LabelRttm
		'
		Me.LabelRttm.Location = New System.Drawing.Point(176, 40)
		Me.LabelRttm.Name = "LabelRttm"
		Me.LabelRttm.Size = New System.Drawing.Size(56, 16)
		Me.LabelRttm.TabIndex = 18
		Me.LabelRttm.Text = "Unknown"
		'
		'LabelRit
		'
		Me.LabelRit.Location = New System.Drawing.Point(176, 24)
		Me.LabelRit.Name = "LabelRit"
		Me.LabelRit.Size = New System.Drawing.Size(56, 16)
		Me.LabelRit.TabIndex = 17
		Me.LabelRit.Text = "Unknown"
		'
		'LabelFlow
		'
		Me.LabelFlow.Location = New System.Drawing.Point(80, 104)
		Me.LabelFlow.Name = "LabelFlow"
		Me.LabelFlow.Size = New System.Drawing.Size(56, 16)
		Me.LabelFlow.TabIndex = 16
		Me.LabelFlow.Text = "Unknown"
		'
		'LabelParity
		'
		Me.LabelParity.Location = New System.Drawing.Point(80, 88)
		Me.LabelParity.Name = "LabelParity"
		Me.LabelParity.Size = New System.Drawing.Size(56, 16)
		Me.LabelParity.TabIndex = 15
		Me.LabelParity.Text = "Unknown"
		'
		'LabelStopbits
		'
		Me.LabelStopbits.Location = New System.Drawing.Point(80, 72)
		Me.LabelStopbits.Name = "LabelStopbits"
		Me.LabelStopbits.Size = New System.Drawing.Size(56, 16)
		Me.LabelStopbits.TabIndex = 14
		Me.LabelStopbits.Text = "Unknown"
		'
		'LabelDatabits
		'
		Me.LabelDatabits.Location = New System.Drawing.Point(80, 56)
		Me.LabelDatabits.Name = "LabelDatabits"
		Me.LabelDatabits.Size = New System.Drawing.Size(56, 16)
		Me.LabelDatabits.TabIndex = 13
		Me.LabelDatabits.Text = "Unknown"
		'
		'LabelBaudrate
		'
		Me.LabelBaudrate.Location = New System.Drawing.Point(80, 40)
		Me.LabelBaudrate.Name = "LabelBaudrate"
		Me.LabelBaudrate.Size = New System.Drawing.Size(56, 16)
		Me.LabelBaudrate.TabIndex = 12
		Me.LabelBaudrate.Text = "Unknown"
		'
		'LabelStatus
		'
		Me.LabelStatus.Location = New System.Drawing.Point(80, 24)
		Me.LabelStatus.Name = "LabelStatus"
		Me.LabelStatus.Size = New System.Drawing.Size(56, 16)
		Me.LabelStatus.TabIndex = 11
		Me.LabelStatus.Text = "Unknown"
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Location = New System.Drawing.Point(136, 88)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(42, 13)
		Me.Label13.TabIndex = 10
		Me.Label13.Text = "WTTC:"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Location = New System.Drawing.Point(136, 72)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(44, 13)
		Me.Label12.TabIndex = 9
		Me.Label12.Text = "WTTM:"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Location = New System.Drawing.Point(136, 56)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(39, 13)
		Me.Label11.TabIndex = 8
		Me.Label11.Text = "RTTC:"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(136, 40)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(41, 13)
		Me.Label10.TabIndex = 7
		Me.Label10.Text = "RTTM:"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(152, 24)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(28, 13)
		Me.Label9.TabIndex = 6
		Me.Label9.Text = "RIT:"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(11, 104)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(67, 13)
		Me.Label8.TabIndex = 5
		Me.Label8.Text = "Flow control:"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(43, 88)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(36, 13)
		Me.Label7.TabIndex = 4
		Me.Label7.Text = "Parity:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(31, 72)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(48, 13)
		Me.Label6.TabIndex = 3
		Me.Label6.Text = "Stopbits:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(30, 56)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(49, 13)
		Me.Label5.TabIndex = 2
		Me.Label5.Text = "Databits:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(26, 40)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(53, 13)
		Me.Label4.TabIndex = 1
		Me.Label4.Text = "Baudrate:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(40, 24)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(40, 13)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "Status:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.LabelDcd)
		Me.GroupBox3.Controls.Add(Me.LabelDtr)
		Me.GroupBox3.Controls.Add(Me.LabelDsr)
		Me.GroupBox3.Controls.Add(Me.LabelRts)
		Me.GroupBox3.Controls.Add(Me.LabelCts)
		Me.GroupBox3.Controls.Add(Me.Label18)
		Me.GroupBox3.Controls.Add(Me.Label17)
		Me.GroupBox3.Controls.Add(Me.Label16)
		Me.GroupBox3.Controls.Add(Me.Label15)
		Me.GroupBox3.Controls.Add(Me.Label14)
		Me.GroupBox3.Location = New System.Drawing.Point(256, 200)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(136, 128)
		Me.GroupBox3.TabIndex = 6
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Port control line states"
		'
		'LabelDcd
		'
		Me.LabelDcd.Location = New System.Drawing.Point(72, 96)
		Me.LabelDcd.Name = "LabelDcd"
		Me.LabelDcd.Size = New System.Drawing.Size(56, 16)
		Me.LabelDcd.TabIndex = 20
		Me.LabelDcd.Text = "Unknown"
		'
		'LabelDtr
		'
		Me.LabelDtr.Location = New System.Drawing.Point(72, 80)
		Me.LabelDtr.Name = "LabelDtr"
		Me.LabelDtr.Size = New System.Drawing.Size(56, 16)
		Me.LabelDtr.TabIndex = 19
		Me.LabelDtr.Text = "Unknown"
		'
		'LabelDsr
		'
		Me.LabelDsr.Location = New System.Drawing.Point(72, 64)
		Me.LabelDsr.Name = "LabelDsr"
		Me.LabelDsr.Size = New System.Drawing.Size(56, 16)
		Me.LabelDsr.TabIndex = 18
		Me.LabelDsr.Text = "Unknown"
		'
		'LabelRts
		'
		Me.LabelRts.Location = New System.Drawing.Point(72, 48)
		Me.LabelRts.Name = "LabelRts"
		Me.LabelRts.Size = New System.Drawing.Size(56, 16)
		Me.LabelRts.TabIndex = 17
		Me.LabelRts.Text = "Unknown"
		'
		'LabelCts
		'
		Me.LabelCts.Location = New System.Drawing.Point(72, 32)
		Me.LabelCts.Name = "LabelCts"
		Me.LabelCts.Size = New System.Drawing.Size(56, 16)
		Me.LabelCts.TabIndex = 16
		Me.LabelCts.Text = "Unknown"
		'
		'Label18
		'
		Me.Label18.AutoSize = True
		Me.Label18.Location = New System.Drawing.Point(15, 96)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(59, 13)
		Me.Label18.TabIndex = 15
		Me.Label18.Text = "DCD state:"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label17
		'
		Me.Label17.AutoSize = True
		Me.Label17.Location = New System.Drawing.Point(16, 80)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(59, 13)
		Me.Label17.TabIndex = 14
		Me.Label17.Text = "DTR state:"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.Location = New System.Drawing.Point(15, 64)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(59, 13)
		Me.Label16.TabIndex = 13
		Me.Label16.Text = "DSR state:"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label15
		'
		Me.Label15.AutoSize = True
		Me.Label15.Location = New System.Drawing.Point(16, 48)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(58, 13)
		Me.Label15.TabIndex = 12
		Me.Label15.Text = "RTS state:"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.Location = New System.Drawing.Point(16, 32)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(57, 13)
		Me.Label14.TabIndex = 11
		Me.Label14.Text = "CTS state:"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.LabelRecv)
		Me.GroupBox4.Controls.Add(Me.LabelSent)
		Me.GroupBox4.Controls.Add(Me.Label36)
		Me.GroupBox4.Controls.Add(Me.Label35)
		Me.GroupBox4.Location = New System.Drawing.Point(8, 328)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(384, 40)
		Me.GroupBox4.TabIndex = 7
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Send and receive"
		'
		'LabelRecv
		'
		Me.LabelRecv.Location = New System.Drawing.Point(232, 16)
		Me.LabelRecv.Name = "LabelRecv"
		Me.LabelRecv.Size = New System.Drawing.Size(128, 16)
		Me.LabelRecv.TabIndex = 3
		Me.LabelRecv.Text = "0 bytes"
		'
		'LabelSent
		'
		Me.LabelSent.Location = New System.Drawing.Point(40, 16)
		Me.LabelSent.Name = "LabelSent"
		Me.LabelSent.Size = New System.Drawing.Size(128, 16)
		Me.LabelSent.TabIndex = 2
		Me.LabelSent.Text = "0 bytes"
		'
		'Label36
		'
		Me.Label36.AutoSize = True
		Me.Label36.Location = New System.Drawing.Point(177, 16)
		Me.Label36.Name = "Label36"
		Me.Label36.Size = New System.Drawing.Size(56, 13)
		Me.Label36.TabIndex = 1
		Me.Label36.Text = "Received:"
		'
		'Label35
		'
		Me.Label35.AutoSize = True
		Me.Label35.Location = New System.Drawing.Point(8, 16)
		Me.Label35.Name = "Label35"
		Me.Label35.Size = New System.Drawing.Size(32, 13)
		Me.Label35.TabIndex = 0
		Me.Label35.Text = "Sent:"
		'
		'TextLog
		'
		Me.TextLog.Location = New System.Drawing.Point(8, 376)
		Me.TextLog.Multiline = True
		Me.TextLog.Name = "TextLog"
		Me.TextLog.ReadOnly = True
		Me.TextLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TextLog.Size = New System.Drawing.Size(384, 72)
		Me.TextLog.TabIndex = 8
		'
		'Button2
		'
		Me.Button2.Location = New System.Drawing.Point(320, 456)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(72, 24)
		Me.Button2.TabIndex = 9
		Me.Button2.Text = "Exit"
		'
		'Button3
		'
		Me.Button3.Location = New System.Drawing.Point(8, 456)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(72, 24)
		Me.Button3.TabIndex = 10
		Me.Button3.Text = "Clear log"
		'
		'AxSerialPortMonitorAx1
		'
		Me.AxSerialPortMonitorAx1.Enabled = True
		Me.AxSerialPortMonitorAx1.Location = New System.Drawing.Point(184, 456)
		Me.AxSerialPortMonitorAx1.Name = "AxSerialPortMonitorAx1"
		Me.AxSerialPortMonitorAx1.OcxState = CType(resources.GetObject("AxSerialPortMonitorAx1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.AxSerialPortMonitorAx1.Size = New System.Drawing.Size(32, 32)
		Me.AxSerialPortMonitorAx1.TabIndex = 11
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(400, 487)
		Me.Controls.Add(Me.AxSerialPortMonitorAx1)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.TextLog)
		Me.Controls.Add(Me.GroupBox4)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.ComboBoxPort)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.PictureBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Name = "Form1"
		Me.Text = "VB.Net Example (Serial Port Monitor ActiveX Control)"
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		CType(Me.AxSerialPortMonitorAx1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
