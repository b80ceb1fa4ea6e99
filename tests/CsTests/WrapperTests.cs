/*
 * Exercises the generated Windows Forms wrappers of the two controls with no control behind them.
 * A call on an unattached wrapper must throw. The event multicaster, which receives the control's
 * sink calls, must turn each call into the wrapper event of the same name, with the wrapper as
 * sender and the call's arguments as event fields.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using AxspsnifferLib;
using Xunit;

public class WrapperTests
{
    [Fact]
    public void MembersThrowBeforeAControlIsAttached()
    {
        // Built but never sited or created, so the wrapper holds no control; AxHost throws
        // InvalidActiveXStateException for a property get and a method call alike.
        var registry = new AxRegistryLib.AxRegistryAx();
        var monitor = new AxSerialPortMonitorAx();
        Assert.Throws<AxHost.InvalidActiveXStateException>(() => registry.IsOpened);
        Assert.Throws<AxHost.InvalidActiveXStateException>(() => registry.CreateKey("HKEY_CURRENT_USER\\Software", 0, 0));
        Assert.Throws<AxHost.InvalidActiveXStateException>(() => monitor.CountPorts);
        Assert.Throws<AxHost.InvalidActiveXStateException>(() => monitor.Start("COM1"));
    }

    [Fact]
    public void TheMulticasterRaisesEachEventOfTheWrapperWithTheWrapperAsSender()
    {
        var wrapper = new AxSerialPortMonitorAx();
        // The multicaster is given the wrapper it raises events on, and its sink methods are
        // called directly, so no control is needed.
        var multicaster = new AxSerialPortMonitorAxEventMulticaster(wrapper);
        var seen = new List<string>();
        void See(object sender, string what)
        {
            Assert.Same(wrapper, sender);
            seen.Add(what);
        }
        wrapper.OnDTR += (s, e) => See(s, "DTR " + e.bDtr);
        wrapper.OnRTS += (s, e) => See(s, "RTS " + e.bRts);
        wrapper.OnDSR += (s, e) => See(s, "DSR " + e.bDsr);
        wrapper.OnCTS += (s, e) => See(s, "CTS " + e.bCts);
        wrapper.OnDCD += (s, e) => See(s, "DCD " + e.bDcd);
        wrapper.OnOpenClose += (s, e) => See(s, "OpenClose " + e.bOpen + " " + e.szPath);
        wrapper.OnBaudRate += (s, e) => See(s, "BaudRate " + e.lBaudrate);
        wrapper.OnLineControl += (s, e) => See(s, $"LineControl {e.stopBits} {e.parity} {e.wordLength}");
        wrapper.OnHandflow += (s, e) => See(s, $"Handflow {e.controlHandShake} {e.flowReplace} {e.xOnLimit} {e.xOffLimit}");
        wrapper.OnRing += (s, e) => See(s, "Ring");
        wrapper.OnRead += (s, e) => See(s, "Read " + e.data);
        wrapper.OnWrite += (s, e) => See(s, "Write " + e.data);
        wrapper.OnIrp += (s, e) => See(s, $"Irp {e.majorFunction} {e.ioControlCode} {e.bUpDown} {e.status} {e.data} {e.lowTimestamp} {e.highTimestamp}");
        wrapper.OnTimeouts += (s, e) => See(s, $"Timeouts {e.readIntervalTimeout} {e.readTotalTimeoutMultiplier} {e.readTotalTimeoutConstant} {e.writeTotalTimeoutMultiplier} {e.writeTotalTimeoutConstant}");
        // Changes the byte through the event arguments to check that it flows back to the caller's
        // ref variable.
        wrapper.OnReadData += (s, e) => { See(s, $"ReadData {e.buffer} {e.count}"); e.buffer++; };
        wrapper.OnWriteData += (s, e) => See(s, $"WriteData {e.buffer} {e.count}");

        multicaster.OnDTR(true);
        multicaster.OnRTS(false);
        multicaster.OnDSR(true);
        multicaster.OnCTS(false);
        multicaster.OnDCD(true);
        multicaster.OnOpenClose(true, "app.exe");
        multicaster.OnBaudRate(9600);
        multicaster.OnLineControl(2, 1, 7);
        multicaster.OnHandflow(1, 67, 10, 20);
        multicaster.OnRing();
        multicaster.OnRead("in");
        multicaster.OnWrite("out");
        multicaster.OnIrp(3, 4, true, 5, "irp", 6, 7);
        multicaster.OnTimeouts(1, 2, 3, 4, 5);
        // Separate locals are needed because OnReadData and OnWriteData take the byte by ref.
        byte read = 65, written = 66;
        multicaster.OnReadData(ref read, 1);
        multicaster.OnWriteData(ref written, 2);

        Assert.Equal(new[]
        {
            "DTR True", "RTS False", "DSR True", "CTS False", "DCD True", "OpenClose True app.exe",
            "BaudRate 9600", "LineControl 2 1 7", "Handflow 1 67 10 20", "Ring", "Read in", "Write out",
            "Irp 3 4 True 5 irp 6 7", "Timeouts 1 2 3 4 5", "ReadData 65 1", "WriteData 66 2",
        }, seen);
        // 65 became 66 through the ReadData handler, while written, whose handler changes nothing,
        // stays 66.
        Assert.Equal(66, read);
        Assert.Equal(66, written);
    }
}
