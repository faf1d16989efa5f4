namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System.Runtime.InteropServices;

/// <summary>
/// A pixel rectangle on the instrument display (top-left corner and size), passed by value.
/// </summary>
[StructLayout(LayoutKind.Sequential)]
public struct RectangleProxy {
  public int X { get; set; }
  public int Y { get; set; }
  public int Width { get; set; }
  public int Height { get; set; }
}

}
