namespace Brimeto.Brasatec.Interfaces
{
    /// <summary>
    /// The interface types of the common features, under the Interfaces namespace: the static
    /// fields of Brimeto.Brasatec.InterfaceType (Power, Servo, Tilt, ...) are reached through it
    /// as Brimeto.Brasatec.Interfaces.InterfaceType.Power.
    /// </summary>
    public class InterfaceType : Brimeto.Brasatec.InterfaceType
    {
        protected InterfaceType(string name) : base(name)
        {
        }
    }
}
