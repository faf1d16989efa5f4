/*
 * Wraps one LaserPointerSettings value returned for command 65. GetDrTarget2Request shares that id
 * and its ToBinaryStream writes nothing, so all data for this exchange arrives in the response.
 * ToBinaryStream delegates to the settings object's own serializer, and ParseBinaryStream fills
 * the same field through Globals.UnPack, so LaserPointerSettings alone defines the byte layout.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute]
    internal class GetDrTarget2Response : DeviceResponse<GetDrTarget2Response>
    {
        #region Variables
        private LaserPointerSettings _drTarget2;

        public const byte CommandId = 65;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public GetDrTarget2Response()
        {
            // A fresh settings object lets ToBinaryStream run on a default-constructed response.
            _drTarget2 = new LaserPointerSettings();
        }

        /// <summary>
        /// Stores the settings as given, with no validation. The DrTarget2 setter later replaces
        /// the whole value rather than merging into it.
        /// </summary>
        public GetDrTarget2Response(LaserPointerSettings drTarget2)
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
        /// Method Id for 'GetDrTarget2'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'GetDrTarget2'.
        /// </summary>
        public override string Func_Name
        {
          get { return "GetDrTarget2"; }
        }

        /// <summary>
        /// Interface Id for 'GetDrTarget2'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'GetDrTarget2'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          get { return 0; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
          try
          {
            // Delegates the whole payload. Any extra field written here would need a matching read
            // in ParseBinaryStream, in the same position.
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
            // UnPack replaces _drTarget2 through the out parameter, so any instance set earlier
            // through the property is discarded.
            Globals.UnPack<LaserPointerSettings>(reader, out _drTarget2);
            this.Parsed = ParsedStatus.Failed;
          }
          catch (Exception er)
          {
            // Set before rethrowing, so callers catching the exception can still read the failed
            // status.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
