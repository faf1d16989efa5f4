/*
 * Declares an empty public class with no fields, methods or behaviour.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {
public class BrimetoBrasatecVision {
}

}
