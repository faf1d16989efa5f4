/*
 * Adds nothing of its own; all simulator behaviour comes from MockSimulatorBase.
 */
namespace App.Scanning
{
    using Brimeto.Brasatec.Driver.MockBase;

    internal class MockSimulator : MockSimulatorBase
    {
        public MockSimulator()
        {
        }
    }
}
