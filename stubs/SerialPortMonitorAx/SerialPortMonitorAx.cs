// Stand-in for the serial port monitor ActiveX control, which watches serial ports through a
// driver, a device these machines lack: the class that CreateObject("spsnifferLib.SerialPortMonitorAx")
// makes when there is no COM. Its ports are the files of the folder that the environment variable
// SPSNIFFER_PORTS names, each named like its port and holding the traffic seen on it, one event
// a line; blank lines and lines starting with # are skipped:
//   open <program path>       close
//   baudrate <rate>           linecontrol <stop bits> <parity> <word length>
//   handflow <control handshake> <flow replace> <xon limit> <xoff limit>
//   timeouts <read interval> <read total multiplier> <read total constant> <write total multiplier> <write total constant>
//   dtr|rts|dsr|cts|dcd on|off
//   ring                      read <text>               write <text>
// Numbers are decimal; read and write carry the UTF-8 bytes of the rest of the line. Start reads
// the port's file and delivers its events in order to the advised sinks, on the calling thread
// once Start has returned.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Text;
using System.Threading;

namespace spsnifferLib
{
    [ProgId("spsnifferLib.SerialPortMonitorAx")]
    public class SerialPortMonitorAx : ISerialPortMonitorAx, IConnectionPointContainer, IConnectionPoint
    {
        private readonly Dictionary<int, _ISerialPortMonitorAxEvents> sinks = new Dictionary<int, _ISerialPortMonitorAxEvents>();
        private int lastCookie;

        /// <summary>
        /// The running sniff, null while none runs. Events of a stopped sniff are not delivered.
        /// </summary>
        private object run;

        private static string[] Ports()
        {
            string folder = Environment.GetEnvironmentVariable("SPSNIFFER_PORTS");
            return string.IsNullOrEmpty(folder) || !Directory.Exists(folder)
                ? new string[0]
                : Directory.GetFiles(folder).OrderBy(path => path, StringComparer.Ordinal).ToArray();
        }

        public int CountPorts => Ports().Length;

        public string GetPortName(int index) => Path.GetFileName(Ports()[index]);

        public bool IsSniffed => run != null;

        public bool Start(string portName)
        {
            string file = Ports().FirstOrDefault(path => Path.GetFileName(path) == portName);
            if (file == null || IsSniffed)
            {
                return false;
            }
            List<Action<_ISerialPortMonitorAxEvents>> events = File.ReadAllLines(file)
                .Where(line => line.Trim() != "" && !line.StartsWith("#"))
                .Select(Parse).ToList();
            object thisRun = run = new object();
            (SynchronizationContext.Current ?? new SynchronizationContext()).Post(state =>
            {
                foreach (Action<_ISerialPortMonitorAxEvents> raise in events)
                {
                    foreach (_ISerialPortMonitorAxEvents sink in sinks.Values.ToArray())
                    {
                        if (run != thisRun)
                        {
                            return;
                        }
                        raise(sink);
                    }
                }
            }, null);
            return true;
        }

        public bool Stop()
        {
            if (!IsSniffed)
            {
                return false;
            }
            run = null;
            return true;
        }

        private static Action<_ISerialPortMonitorAxEvents> Parse(string line)
        {
            string[] words = line.Trim().Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            string rest = line.Trim().Substring(words[0].Length).Trim();
            bool on = rest == "on";
            int[] n = null;
            void Need(int count)
            {
                n = words.Skip(1).Select(int.Parse).ToArray();
                if (n.Length != count)
                {
                    throw new FormatException("Expected " + count + " numbers: " + line);
                }
            }
            switch (words[0])
            {
                case "open": return sink => sink.OnOpenClose(true, rest);
                case "close": return sink => sink.OnOpenClose(false, "");
                case "baudrate": Need(1); return sink => sink.OnBaudRate(n[0]);
                case "linecontrol": Need(3); return sink => sink.OnLineControl(n[0], n[1], n[2]);
                case "handflow": Need(4); return sink => sink.OnHandflow(n[0], n[1], n[2], n[3]);
                case "timeouts": Need(5); return sink => sink.OnTimeouts(n[0], n[1], n[2], n[3], n[4]);
                case "dtr": return sink => sink.OnDTR(on);
                case "rts": return sink => sink.OnRTS(on);
                case "dsr": return sink => sink.OnDSR(on);
                case "cts": return sink => sink.OnCTS(on);
                case "dcd": return sink => sink.OnDCD(on);
                case "ring": return sink => sink.OnRing();
                case "read": return sink => sink.OnRead(Encoding.UTF8.GetBytes(rest));
                case "write": return sink => sink.OnWrite(Encoding.UTF8.GetBytes(rest));
                default: throw new FormatException("Unknown port event: " + line);
            }
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            if (riid != typeof(_ISerialPortMonitorAxEvents).GUID)
            {
                // CONNECT_E_NOCONNECTION
                throw new COMException("No connection point for " + riid, unchecked((int) 0x80040200));
            }
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++lastCookie;
            sinks[pdwCookie] = (_ISerialPortMonitorAxEvents) pUnkSink;
        }

        public void Unadvise(int dwCookie) => sinks.Remove(dwCookie);

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotSupportedException();
        public void GetConnectionInterface(out Guid pIID) => throw new NotSupportedException();
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => throw new NotSupportedException();
        public void EnumConnections(out IEnumConnections ppEnum) => throw new NotSupportedException();
    }
}
