#region IMPROTS
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;
using System.IO;
#endregion

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='JoystickTurnComplete'/> id 7, external event.
    /// </summary>
    [DeviceEvent()]
    internal class JoystickTurnCompleteEvent2 : DeviceEventFromServer<JoystickTurnCompleteEvent2>
    {
        #region Fields
        /// <summary>
        /// the event id.
        /// </summary>
        public const byte JoystickTurnCompleteEventId = 7;
        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public JoystickTurnCompleteEvent2()
        {
        }

        #endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            // The id, the name and interface 14 together select this class for an incoming event;
            // they must stay in step with the instrument.
            get { return JoystickTurnCompleteEventId; }
        }

        /// <summary>
        /// Specifies if event is internal only.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// server event name.
        /// </summary>
        public override string Func_Name
        {
            get { return "JoystickTurnComplete"; }
        }

        /// <summary>
        /// Server Event Interface Id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        /// <summary>
        /// Serializes the event to binary stream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // This event carries no fields, so nothing is read from the stream and parsing
                // always ends as Ok.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
