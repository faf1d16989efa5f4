/*
 * Sends one TU8 count of periods under command 66. It pairs with LaserPointerAckFlashResponse,
 * which carries no payload and has the same default timeout of 1. The count defaults to 1, is
 * written by its own ToBinaryStream and is read back with Globals.UnPack. A request parsed from
 * bytes ends with Parsed set to Complete, or to Failed before the exception is rethrown.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute]
    internal class LaserPointerAckFlashRequest : DeviceRequest<LaserPointerAckFlashRequest>
    {
        #region Variables
        /// <summary>
        /// The only payload field; the default constructor builds it from a byte.
        /// </summary>
        private TU8 _periods;

        public const byte CommandId = 66;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public LaserPointerAckFlashRequest()
        {
            // With no argument the request asks for 1 period: the byte 1 is wrapped in a TU8, and
            // that is what ToBinaryStream writes.
            _periods = new TU8((byte)1);
        }

        /// <summary>
        /// Accepts any TU8 value, including 0, without checking it.
        /// </summary>
        public LaserPointerAckFlashRequest(TU8 periods)
        {
            _periods = periods;
        }
        #endregion Constructor

        #region Properties
        public TU8 Periods
        {
            get { return _periods;}
            set { _periods = value; }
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
        /// Method Id for 'LaserPointerAckFlash'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'LaserPointerAckFlash'.
        /// </summary>
        public override string Func_Name
        {
          get { return "LaserPointerAckFlash"; }
        }

        /// <summary>
        /// Interface Id for 'LaserPointerAckFlash'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'LaserPointerAckFlash'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Same value as LaserPointerAckFlashResponse, so both halves of the exchange report one
          // default timeout.
          get { return 1; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
          try
          {
            _periods.ToBinaryStream(writer);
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
            // Reads back the single field that ToBinaryStream writes; Complete is set only after
            // the read succeeds.
            Globals.UnPack<TU8>(reader, out _periods);
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Failed is recorded before the exception continues to the caller.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
