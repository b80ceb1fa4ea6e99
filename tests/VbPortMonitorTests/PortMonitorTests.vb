''' <summary>
''' Each job of the port monitor window, through vb7Example.Form1 with the port monitor stand-in
''' as its control, on a folder of ports written by each test.
''' </summary>
Public Class PortMonitorTests
    Implements IDisposable

    ''' <summary>
    ''' A randomly named folder under the temp directory; xUnit builds a new instance for each test,
    ''' so every test gets its own folder of ports.
    ''' </summary>
    Private ReadOnly Ports As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private Form As vb7Example.Form1

    Public Sub New()
        Directory.CreateDirectory(Ports)
        ' The variable is process-wide and is set here, before Open builds any window, pointing it
        ' at this instance's folder.
        Environment.SetEnvironmentVariable("SPSNIFFER_PORTS", Ports)
    End Sub

    ''' <summary>
    ''' Form stays Nothing when a test never opens the window. The folder is deleted recursively
    ''' together with any port files the test wrote.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        Directory.Delete(Ports, True)
    End Sub

    ''' <summary>
    ''' Each name becomes an empty file before the window is built, so the window's port list shows
    ''' exactly these names. The list comes out sorted, so Open("COM2", "COM1") lists COM1 first.
    ''' </summary>
    Private Sub Open(ByVal ParamArray portNames As String())
        For Each name As String In portNames
            File.WriteAllText(Path.Combine(Ports, name), "")
        Next
        Form = New vb7Example.Form1()
        Form.Show()
    End Sub

    ''' <summary>
    ''' Writes COM1's traffic, starts sniffing it and lets the window take its events.
    ''' </summary>
    Private Sub Sniff(ByVal ParamArray lines As String())
        ' COM1 is rewritten before sniffing starts. If the window does not exist yet, Open() is
        ' called with no names, and the list still holds COM1 because its file was written just
        ' before.
        File.WriteAllLines(Path.Combine(Ports, "COM1"), lines)
        If Form Is Nothing Then Open()
        If Form.AxSerialPortMonitorAx1.IsSniffed Then Form.Button1.PerformClick()
        Form.Button1.PerformClick()
        ' Runs pending window messages so the window has handled the sniffed events before the
        ' test reads its labels and log.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ThePortListHoldsTheFolderPortsAndWithNoneStartIsRefused()
        Open("COM2", "COM1")
        Assert.Equal(New Object() {"COM1", "COM2"}, Form.ComboBoxPort.Items.Cast(Of Object)())
        Assert.Equal(0, Form.ComboBoxPort.SelectedIndex)
        ' The second half needs an empty folder. The window is disposed and the folder is
        ' recreated, so the next window lists no ports.
        Form.Dispose()
        Directory.Delete(Ports, True)
        Directory.CreateDirectory(Ports)
        Open()
        Assert.Equal(0, Form.ComboBoxPort.Items.Count)
        Assert.Equal(-1, Form.ComboBoxPort.SelectedIndex)
        Assert.Equal("Warning", ClickAndCloseBox(Form.Button1))
        Assert.Equal("Start sniffing", Form.Button1.Text)
    End Sub

    <Fact>
    Public Sub StartResetsTheDisplayAndLocksThePortListAndStopUndoesIt()
        ' Sniff leaves the port sniffed, so this click stops it. The baud rate shown while
        ' sniffing stays on the label after the stop.
        Sniff("baudrate 9600", "write AT")
        Form.Button1.PerformClick()
        Assert.Equal("Start sniffing", Form.Button1.Text)
        Assert.True(Form.ComboBoxPort.Enabled)
        Assert.Equal("9600", Form.LabelBaudrate.Text)

        ' Starting again resets the labels to "Unknown" and "0 bytes" and disables the port list
        ' until the next stop.
        Form.Button1.PerformClick()
        Assert.Equal("Stop sniffing", Form.Button1.Text)
        Assert.False(Form.ComboBoxPort.Enabled)
        Assert.Equal("Unknown", Form.LabelBaudrate.Text)
        Assert.Equal("0 bytes", Form.LabelSent.Text)
        Assert.True(Form.AxSerialPortMonitorAx1.IsSniffed)
    End Sub

    <Fact>
    Public Sub AStartTheControlRefusesShowsABoxAndChangesNothing()
        Open("COM1")
        ' COM1 is listed but its file is gone, so the start is refused even though a port is
        ' selected.
        File.Delete(Path.Combine(Ports, "COM1"))
        Assert.Equal("Warning", ClickAndCloseBox(Form.Button1))
        Assert.Equal("Start sniffing", Form.Button1.Text)
        Assert.True(Form.ComboBoxPort.Enabled)
    End Sub

    <Fact>
    Public Sub OpenLogsTheProgramAndResetsTheSettingsAndCloseKeepsThem()
        ' The 4800 before "open" is reset by the open. The "cts on" and 9600 sent after it are
        ' still shown after "close".
        Sniff("baudrate 4800", "open C:\Tools\term.exe", "cts on", "baudrate 9600", "close")
        Assert.Equal("closed", Form.LabelStatus.Text)
        Assert.Equal("9600", Form.LabelBaudrate.Text)
        Assert.Equal("Up", Form.LabelCts.Text)
        Assert.Contains("Serial Port COM1 opened", Form.TextLog.Text)
        Assert.Contains("Application: C:\Tools\term.exe", Form.TextLog.Text)
        Assert.Contains("BaudRate changed to 9600", Form.TextLog.Text)
        Assert.Contains("Serial Port COM1 closed", Form.TextLog.Text)
        ' Here 4800 again precedes "open", and the label reads "Unknown", so the open reset the
        ' earlier baud rate.
        Sniff("baudrate 4800", "open app")
        Assert.Equal("opened", Form.LabelStatus.Text)
        Assert.Equal("Unknown", Form.LabelBaudrate.Text)
    End Sub

    <Fact>
    Public Sub LineControlShowsParityStopBitsAndDataBits()
        ' The fields are stop bits, parity and word length, per the log line. Stop bits 1 shows
        ' "1.5", and parity 2 shows "Even".
        Sniff("linecontrol 1 2 7")
        Assert.Equal("Even", Form.LabelParity.Text)
        Assert.Equal("1.5", Form.LabelStopbits.Text)
        Assert.Equal("7", Form.LabelDatabits.Text)
        Assert.Contains("Line control changed to StpBts:0x1, Prty:0x2, WrdLen:0x7", Form.TextLog.Text)
        ' The asserts expect the values from "0 4 8" (parity 4 shows "Space", stop bits 0 shows
        ' "1"). The following "9 9 8" line leaves both labels as they were.
        Sniff("linecontrol 0 4 8", "linecontrol 9 9 8")
        Assert.Equal("Space", Form.LabelParity.Text)
        Assert.Equal("1", Form.LabelStopbits.Text)
    End Sub

    <Fact>
    Public Sub FlowControlIsXonXoffHardwareOrNoneByItsBits()
        ' The log shows each field in hex: 1 is 0x1, 67 is 0x43, 2048 is 0x800 and 512 is 0x200.
        Sniff("handflow 1 67 2048 512")
        Assert.Equal("Xon/Xoff", Form.LabelFlow.Text)
        Assert.Contains("Flow control changed to CHSh:0x1, FR:0x43, XOnL:0x800, XOffL:0x200", Form.TextLog.Text)
        Sniff("handflow 26 128 0 0")
        Assert.Equal("Hardware", Form.LabelFlow.Text)
        Sniff("handflow 27 195 0 0")
        Assert.Equal("None", Form.LabelFlow.Text)
    End Sub

    <Fact>
    Public Sub TimeoutsAreLoggedInHexAndShownInDecimal()
        ' 16 is logged as 0x10 and 5000 as 0x1388, while the labels keep the decimal text.
        Sniff("timeouts 16 1 2 3 5000")
        Assert.Contains("Timeouts changed to RIT:0x10, RTTM:0x1, RTTC:0x2, WTTM:0x3, WTTC:0x1388", Form.TextLog.Text)
        Assert.Equal({"16", "1", "2", "3", "5000"}, {Form.LabelRit.Text, Form.LabelRttm.Text, Form.LabelRttc.Text, Form.LabelWttm.Text, Form.LabelWttc.Text})
    End Sub

    <Fact>
    Public Sub LineStatesShowUpOrDownAndRingIsLogged()
        ' Each "on" shows "Up" and each "off" shows "Down". "ring" has no label and only adds a
        ' log line.
        Sniff("dtr on", "rts off", "dsr on", "cts off", "dcd on", "ring")
        Assert.Equal({"Up", "Down", "Up", "Down", "Up"}, {Form.LabelDtr.Text, Form.LabelRts.Text, Form.LabelDsr.Text, Form.LabelCts.Text, Form.LabelDcd.Text})
        Assert.Contains("DTR changed to ON", Form.TextLog.Text)
        Assert.Contains("Rts changed to OFF", Form.TextLog.Text)
        Assert.Contains("OnRing event occured", Form.TextLog.Text)
    End Sub

    <Fact>
    Public Sub ReadAndWrittenDataAreLoggedAndCounted()
        ' The received count adds up both reads (5 bytes for "hello" plus 1 for "!" gives 6). The
        ' sent count holds only the 2 bytes of "AT".
        Sniff("read hello", "write AT", "read !")
        Assert.Contains("Read: 5 byte(s): hello", Form.TextLog.Text)
        Assert.Contains("Write: 2 byte(s): AT", Form.TextLog.Text)
        Assert.Equal("6 bytes", Form.LabelRecv.Text)
        Assert.Equal("2 bytes", Form.LabelSent.Text)
    End Sub

    <Fact>
    Public Sub ClearLogEmptiesTheLogAndExitClosesTheWindow()
        ' Opened with no ports. Button3 clears the log and Button2 closes and disposes the window.
        Open()
        Form.Button3.PerformClick()
        Assert.Equal("", Form.TextLog.Text)
        Form.Button2.PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
