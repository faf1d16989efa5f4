/*
 * Sends one LaserPointerSettings value under command 64. It is the same settings type that
 * GetDrTarget2Response returns for command 65, so a value read there can be handed to this
 * request. The settings serialize themselves in ToBinaryStream and are refilled by Globals.UnPack
 * in ParseBinaryStream. The default timeout of 5 matches SetActiveTargetDr2Response and is the
 * largest in this group.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute]
    internal class SetActiveTargetDr2Request : DeviceRequest<SetActiveTargetDr2Request>
    {
        #region Variables
        /// <summary>
        /// The whole request payload; LaserPointerSettings defines its layout on the wire.
        /// </summary>
        private LaserPointerSettings _drTarget2;

        public const byte CommandId = 64;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SetActiveTargetDr2Request()
        {
            // A fresh settings object lets a default-constructed request be serialized straight
            // away.
            _drTarget2 = new LaserPointerSettings();
        }

        /// <summary>
        /// Stores the settings as given, with no validation.
        /// </summary>
        public SetActiveTargetDr2Request(LaserPointerSettings drTarget2)
        {
            _drTarget2 = drTarget2;
        }
        #endregion Constructor

        #region Properties
        public LaserPointerSettings DrTarget2
        {
            get { return _drTarget2;}
            set { _drTarget2 = value; }
        }
        #endregion Properties

        #region Methods
        /// <summary>
        /// Implements the IsInternal function
        /// </summary>
        [DefaultValueAttribute(false)]
        public override System.Boolean IsInternal
        {
          get { return false; }
        }

        /// <summary>
        /// Method Id for 'SetActiveTargetDr2'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'SetActiveTargetDr2'.
        /// </summary>
        public override string Func_Name
        {
          get { return "SetActiveTargetDr2"; }
        }

        /// <summary>
        /// Interface Id for 'SetActiveTargetDr2'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'SetActiveTargetDr2'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Same value as SetActiveTargetDr2Response; most other messages in this group use 0.
          get { return 5; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
          try
          {
            // A single delegated write; ParseBinaryStream reads one LaserPointerSettings to match
            // it.
            _drTarget2.ToBinaryStream(writer);
          }
          catch (Exception er)
          {
            throw;
          }
        }

        /// <summary>
        /// Implements the ParseBinaryStream function
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
          try
          {
            Globals.UnPack<LaserPointerSettings>(reader, out _drTarget2);
            // Complete is reached only after UnPack returns, so it means _drTarget2 holds the
            // parsed value.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Recorded before the exception is rethrown with its stack trace.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
