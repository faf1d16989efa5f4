namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System.Runtime.InteropServices;

/// <summary>
/// A pixel position on the instrument display, passed to and from the native layer by value.
/// </summary>
[StructLayout(LayoutKind.Sequential)]
public struct PointProxy {
  public int X { get; set; }
  public int Y { get; set; }
}

}
