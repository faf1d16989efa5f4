namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// The type of client that is connected to the session
    /// </summary>
    internal enum SessionClientType : uint
    {
        /// <summary>
        /// Unknown is 0, so a field that has not been set reads as Unknown.
        /// </summary>
        Unknown = 0,
        Owner = 1,
        Internal = 2, // Internal/private session client
        PassiveJoin = 3, // Joined without modifying instrument state
        UserJoin = 4, // Joined and has triggered modification of the instrument state
        ElevatedJoin = 5 // Joined with some elevated access
    }
}
