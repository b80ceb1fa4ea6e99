/*
 * Declares the dispatch-only COM event interface through which a serial port monitor reports port
 * activity to a sink: DTR, RTS, DSR, CTS, DCD and ring changes, open and close with the path, baud
 * rate, line control, handflow and timeout settings, read and write data, and raw IRPs. It is
 * ComImport, so it has no managed implementation here, and each call is dispatched by its DispId,
 * not by name or declaration order.
 */
namespace spsnifferLib
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The IID is how COM identifies this event interface, so changing it breaks the match with the
  /// component.
  /// </summary>
  [Guid("B5034C36-4FD7-44FE-98C7-D45CE7548530")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [ComImport]
  public interface _ISerialPortMonitorAxEvents
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(16)]
    void OnTimeouts([In] int ReadIntervalTimeout, [In] int ReadTotalTimeoutMultiplier, [In] int ReadTotalTimeoutConstant, [In] int WriteTotalTimeoutMultiplier, [In] int WriteTotalTimeoutConstant);

    /// <summary>
    /// Data is marshaled as a VARIANT, so it arrives as a boxed object whose runtime type the
    /// handler must check.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(15)]
    void OnIrp([In] int MajorFunction, [In] int IoControlCode, [In] bool bUpDown, [In] int Status, [In][MarshalAs(UnmanagedType.Struct)] object Data, [In] int LowTimestamp, [In] int HighTimestamp);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(14)]
    void OnWrite([In][MarshalAs(UnmanagedType.Struct)] object Data);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(13)]
    void OnRead([In][MarshalAs(UnmanagedType.Struct)] object Data);

    /// <summary>
    /// Buffer is a reference to one byte rather than an array, and Count carries the byte count the
    /// sender reports.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(12)]
    void OnWriteData([In] ref byte Buffer, [In] int Count);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(11)]
    void OnReadData([In] ref byte Buffer, [In] int Count);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(10)]
    void OnRing();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(9)]
    void OnHandflow([In] int ControlHandShake, [In] int FlowReplace, [In] int XOnLimit, [In] int XOffLimit);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(8)]
    void OnLineControl([In] int StopBits, [In] int Parity, [In] int WordLength);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(7)]
    void OnBaudRate([In] int lBaudrate);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(6)]
    void OnOpenClose([In] bool bOpen, [In][MarshalAs(UnmanagedType.BStr)] string szPath);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(5)]
    void OnDCD([In] bool bDcd);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(4)]
    void OnCTS([In] bool bCts);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(3)]
    void OnDSR([In] bool bDsr);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(2)]
    void OnRTS([In] bool bRts);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    void OnDTR([In] bool bDtr);
  }
}
