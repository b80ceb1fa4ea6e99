' Shows, in a Windows form, what a monitor control reports about one serial port while another
' application uses it. Form1_Load lists the ports the control knows. Button1_Click starts or stops
' watching the chosen port, after resetting every label and both byte counters. While watching,
' the control raises events for open and close, line settings, timeouts, flow control, modem lines
' and data read or written. Each handler writes a timestamped line through AddLog and updates the
' matching label. The start code and the read and write handlers share the counters iRecv and
' iSent.
Imports System.Text
Imports AxspsnifferLib

Public Class Form1

	''' <summary>
	''' Running totals of bytes from read and write events. They are zeroed only when watching
	''' starts, so they keep adding up across each open and close of the port.
	''' </summary>
	Dim iRecv As Integer = 0
	Dim iSent As Integer = 0

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		'Exit
		Me.Dispose()
	End Sub

	' Adds log
	Private Sub AddLog(ByVal Str As String)
		' Each entry is one line: the local time in the culture's long time pattern, a dash, the
		' text, then CR LF.
		Me.TextLog.AppendText(DateTime.Now.ToString("T") & " - " & Str & vbCrLf)
		' Collapses the selection to the end of the text, so the caret sits after the newest
		' entry.
		Me.TextLog.Select(Me.TextLog.TextLength, 0)
	End Sub

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'Fill combobox by port names
		For i As Integer = 0 To AxSerialPortMonitorAx1.CountPorts - 1
			Me.ComboBoxPort.Items.Add(AxSerialPortMonitorAx1.GetPortName(i))
		Next
		' Selecting the first item fills the combo box text that Start reads. With an empty list
		' nothing is selected.
		If (Me.ComboBoxPort.Items.Count > 0) Then
			Me.ComboBoxPort.SelectedIndex = 0
		End If
		AddLog("Activity log...")
	End Sub

	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		'Clear log
		Me.TextLog.Text = ""
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		'Start or Stop sniffing
		If (AxSerialPortMonitorAx1.IsSniffed) Then
			If (AxSerialPortMonitorAx1.Stop) Then
				Me.Button1.Text = "Start sniffing"
				Me.ComboBoxPort.Enabled = True
			Else
				MessageBox.Show("Sniff cannot be stoped.", "Warning", MessageBoxButtons.OK)
			End If
		Else
			' Every status label goes back to Unknown or 0 bytes before a new session, so values
			' from the previous port do not linger.
			Me.LabelSent.Text = "0 bytes"
			Me.LabelRecv.Text = "0 bytes"
			Me.LabelStatus.Text = "Unknown"
			Me.LabelBaudrate.Text = "Unknown"
			Me.LabelDatabits.Text = "Unknown"
			Me.LabelStopbits.Text = "Unknown"
			Me.LabelParity.Text = "Unknown"
			Me.LabelFlow.Text = "Unknown"
			Me.LabelRit.Text = "Unknown"
			Me.LabelRttm.Text = "Unknown"
			Me.LabelRttc.Text = "Unknown"
			Me.LabelWttm.Text = "Unknown"
			Me.LabelWttc.Text = "Unknown"
			Me.LabelCts.Text = "Unknown"
			Me.LabelRts.Text = "Unknown"
			Me.LabelDsr.Text = "Unknown"
			Me.LabelDtr.Text = "Unknown"
			Me.LabelDcd.Text = "Unknown"
			iRecv = 0
			iSent = 0
			' If Start fails, the button and the port list are left unchanged. With no port listed
			' the text is empty, and Start refuses it.
			If (AxSerialPortMonitorAx1.Start(Me.ComboBoxPort.Text)) Then
				Me.Button1.Text = "Stop sniffing"
				' Locking the port list keeps SelectedItem equal to the watched port, which
				' OnOpenClose prints.
				Me.ComboBoxPort.Enabled = False
			Else
				MessageBox.Show("Sniff cannot be started: the ports is open.", "Warning", MessageBoxButtons.OK)
			End If
		End If
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnDTR(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnDTREvent) Handles AxSerialPortMonitorAx1.OnDTR
		' The modem line handlers share one pattern: the log says ON or OFF and the label says Up
		' or Down, both from the same flag.
		AddLog("DTR changed to " & IIf(e.bDtr, "ON", "OFF"))
		Me.LabelDtr.Text = IIf(e.bDtr, "Up", "Down")
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnDSR(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnDSREvent) Handles AxSerialPortMonitorAx1.OnDSR
		AddLog("DSR changed to " & IIf(e.bDsr, "ON", "OFF"))
		Me.LabelDsr.Text = IIf(e.bDsr, "Up", "Down")
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnDCD(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnDCDEvent) Handles AxSerialPortMonitorAx1.OnDCD
		AddLog("DCD changed to " & IIf(e.bDcd, "ON", "OFF"))
		Me.LabelDcd.Text = IIf(e.bDcd, "Up", "Down")
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnCTS(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnCTSEvent) Handles AxSerialPortMonitorAx1.OnCTS
		AddLog("CTS changed to " & IIf(e.bCts, "ON", "OFF"))
		Me.LabelCts.Text = IIf(e.bCts, "Up", "Down")
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnRTS(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnRTSEvent) Handles AxSerialPortMonitorAx1.OnRTS
		AddLog("Rts changed to " & IIf(e.bRts, "ON", "OFF"))
		Me.LabelRts.Text = IIf(e.bRts, "Up", "Down")
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnRing(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSerialPortMonitorAx1.OnRing
		AddLog("OnRing event occured")
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnBaudRate(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnBaudRateEvent) Handles AxSerialPortMonitorAx1.OnBaudRate
		' The label is set first so the log line can reuse its text.
		Me.LabelBaudrate.Text = Convert.ToString(e.lBaudrate)
		AddLog("BaudRate changed to " & Me.LabelBaudrate.Text)
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnHandflow(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnHandflowEvent) Handles AxSerialPortMonitorAx1.OnHandflow
		Dim sb As New StringBuilder
		sb.AppendFormat("Flow control changed to CHSh:0x{0:X}, FR:0x{1:X}, XOnL:0x{2:X}, XOffL:0x{3:X}", e.controlHandShake, e.flowReplace, e.xOnLimit, e.xOffLimit)
		AddLog(sb.ToString)
		' The masks test bits of the two values. Example: controlHandShake 1 and flowReplace 67
		' pass the first test, since 1 And 26 is 0 and 67 And 128 is 0, giving Xon/Xoff.
		' controlHandShake 26 with flowReplace 128 passes the second test, since 128 And 3 is 0,
		' giving Hardware. Any mix that matches neither test shows None.
		If (e.controlHandShake And 1) = 1 And (e.flowReplace And 67) = 67 And (e.controlHandShake And 26) = 0 And (e.flowReplace And 128) = 0 Then
			Me.LabelFlow.Text = "Xon/Xoff"
		ElseIf (e.controlHandShake And 26) = 26 And (e.flowReplace And 128) = 128 And (e.flowReplace And 3) = 0 Then
			Me.LabelFlow.Text = "Hardware"
		Else
			Me.LabelFlow.Text = "None"
		End If
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnLineControl(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnLineControlEvent) Handles AxSerialPortMonitorAx1.OnLineControl
		Dim sb As New StringBuilder
		' The third placeholder uses lowercase x, so word length prints in lowercase hex while the
		' other values print in uppercase.
		sb.AppendFormat("Line control changed to StpBts:0x{0:X}, Prty:0x{1:X}, WrdLen:0x{2:x}", e.stopBits, e.parity, e.wordLength)
		AddLog(sb.ToString)
		' A parity code outside 0 to 4 matches no case and leaves the label as it was.
		Select Case (e.parity)
			Case 0 : Me.LabelParity.Text = "None"
			Case 1 : Me.LabelParity.Text = "Odd"
			Case 2 : Me.LabelParity.Text = "Even"
			Case 3 : Me.LabelParity.Text = "Mark"
			Case 4 : Me.LabelParity.Text = "Space"
		End Select
		' Stop bit codes 0, 1 and 2 show as 1, 1.5 and 2. Any other code leaves the label
		' unchanged.
		Select Case (e.stopBits)
			Case 0 : Me.LabelStopbits.Text = "1"
			Case 1 : Me.LabelStopbits.Text = "1.5"
			Case 2 : Me.LabelStopbits.Text = "2"
		End Select
		' Unlike the hex log line, the label shows the word length in decimal.
		Me.LabelDatabits.Text = Convert.ToString(e.wordLength)
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnRead(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnReadEvent) Handles AxSerialPortMonitorAx1.OnRead
		' ASCII decoding turns each byte above 127 into a question mark, so the logged text can
		' differ from the raw bytes. The count still uses the array length.
		Dim Str As String = Encoding.ASCII.GetString(CType(e.data, Byte()))
		AddLog("Read: " & e.data.GetLength(0) & " byte(s): " & Str)
		' Example: reads of 5 and then 3 bytes make the label show 8 bytes.
		iRecv += e.data.GetLength(0)
		Me.LabelRecv.Text = Convert.ToString(iRecv) & " bytes"
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnWrite(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnWriteEvent) Handles AxSerialPortMonitorAx1.OnWrite
		Dim Str As String = Encoding.ASCII.GetString(CType(e.data, Byte()))
		AddLog("Write: " & e.data.GetLength(0) & " byte(s): " & Str)
		' Mirrors OnRead but adds to the sent total.
		iSent += e.data.GetLength(0)
		Me.LabelSent.Text = Convert.ToString(iSent) & " bytes"
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnTimeouts(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnTimeoutsEvent) Handles AxSerialPortMonitorAx1.OnTimeouts
		Dim sb As New StringBuilder
		' The log shows the five timeouts in hex while the labels below show them in decimal. For
		' example, 0x1F in the log appears as 31 on the label.
		sb.AppendFormat("Timeouts changed to RIT:0x{0:X}, RTTM:0x{1:X}, RTTC:0x{2:X}, WTTM:0x{3:X}, WTTC:0x{4:X}", e.readIntervalTimeout, e.readTotalTimeoutMultiplier, e.readTotalTimeoutConstant, e.writeTotalTimeoutMultiplier, e.writeTotalTimeoutConstant)
		AddLog(sb.ToString)
		Me.LabelRit.Text = Convert.ToString(e.readIntervalTimeout)
		Me.LabelRttm.Text = Convert.ToString(e.readTotalTimeoutMultiplier)
		Me.LabelRttc.Text = Convert.ToString(e.readTotalTimeoutConstant)
		Me.LabelWttm.Text = Convert.ToString(e.writeTotalTimeoutMultiplier)
		Me.LabelWttc.Text = Convert.ToString(e.writeTotalTimeoutConstant)
	End Sub

	Private Sub AxSerialPortMonitorAx1_OnOpenClose(ByVal sender As Object, ByVal e As AxspsnifferLib._ISerialPortMonitorAxEvents_OnOpenCloseEvent) Handles AxSerialPortMonitorAx1.OnOpenClose
		' Status holds lowercase opened or closed, and the log line below reuses that text.
		Me.LabelStatus.Text = IIf(e.bOpen, "opened", "closed")
		AddLog("---------------------------------------")
		AddLog("Serial Port " & Me.ComboBoxPort.SelectedItem.ToString & " " & Me.LabelStatus.Text)
		AddLog("---------------------------------------")
		' Only on open are the application path logged and the settings and modem line labels
		' reset to Unknown. The byte counters and the status label are left as they are.
		If (e.bOpen) Then
			AddLog("Application: " & e.szPath)
			Me.LabelBaudrate.Text = "Unknown"
			Me.LabelDatabits.Text = "Unknown"
			Me.LabelStopbits.Text = "Unknown"
			Me.LabelParity.Text = "Unknown"
			Me.LabelFlow.Text = "Unknown"
			Me.LabelRit.Text = "Unknown"
			Me.LabelRttm.Text = "Unknown"
			Me.LabelRttc.Text = "Unknown"
			Me.LabelWttm.Text = "Unknown"
			Me.LabelWttc.Text = "Unknown"
			Me.LabelCts.Text = "Unknown"
			Me.LabelRts.Text = "Unknown"
			Me.LabelDsr.Text = "Unknown"
			Me.LabelDtr.Text = "Unknown"
			Me.LabelDcd.Text = "Unknown"
		End If
	End Sub
End Class
