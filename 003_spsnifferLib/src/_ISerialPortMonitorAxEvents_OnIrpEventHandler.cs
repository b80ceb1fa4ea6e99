/*
 * Delegate matching OnIrp's parameters, so managed handlers can receive IRP notifications; hidden
 * from COM.
 */
namespace spsnifferLib
{
  using System.Runtime.InteropServices;

  [ComVisible(false)]
  public delegate void _ISerialPortMonitorAxEvents_OnIrpEventHandler([In] int MajorFunction, [In] int IoControlCode, [In] bool bUpDown, [In] int Status, [In][MarshalAs(UnmanagedType.Struct)] object Data, [In] int LowTimestamp, [In] int HighTimestamp);
}
