namespace spsnifferLib
{
  /// <summary>
  /// The port monitor control's interface, with the members the wrapper forwards.
  /// </summary>
  public interface ISerialPortMonitorAx
  {
    /// <summary>
    /// How many serial ports the control can watch; GetPortName takes 0 to CountPorts - 1.
    /// </summary>
    int CountPorts { get; }

    string GetPortName(int index);

    bool IsSniffed { get; }

    /// <summary>
    /// Starts watching a port. False when the port is unknown or a sniff is already running.
    /// </summary>
    bool Start(string portName);

    /// <summary>
    /// False when no sniff is running.
    /// </summary>
    bool Stop();
  }
}
