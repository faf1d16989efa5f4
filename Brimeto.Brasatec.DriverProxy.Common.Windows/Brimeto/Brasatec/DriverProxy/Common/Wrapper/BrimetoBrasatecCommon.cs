/*
 * Exposes one native constant, INVALID_RADIAN, read once at type initialization.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
public class BrimetoBrasatecCommon {
  public static readonly double INVALID_RADIAN = BrimetoBrasatecCommonPINVOKE.INVALID_RADIAN_get();
}

}
