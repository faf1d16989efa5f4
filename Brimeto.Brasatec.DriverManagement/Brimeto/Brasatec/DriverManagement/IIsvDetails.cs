namespace Brimeto.Brasatec.DriverManagement
{
    /// <summary>Who the application using the drivers is: its vendor's name and its application id.</summary>
    public interface IIsvDetails
    {
        string IsvName { get; }

        string ApplicationId { get; }
    }
}
