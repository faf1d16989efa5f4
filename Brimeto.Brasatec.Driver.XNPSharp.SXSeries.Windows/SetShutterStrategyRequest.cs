/*
 * A request with function id 0x08 on interface 0x05 that carries a ShutterStrategy value, upper
 * and lower luminance thresholds, and a static shutter setting; all but the strategy are held as
 * TU8. ParseBinaryStream reads the strategy enum followed by the three byte-sized values and
 * records the result in the base Parsed status.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using DeviceMessages;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class SetShutterStrategyRequest : DeviceRequest<SetShutterStrategyRequest>
    {
        #region Constructors

        /// <summary>
        /// The strategy starts at the enum's zero value, the upper and lower thresholds at 150 and
        /// 90, and the static shutter at a default TU8.
        /// </summary>
        public SetShutterStrategyRequest()
        {
            this.strategy = 0;
            this.lumiThresholdUpper = new TU8(150);
            this.lumiThresholdLower = new TU8(90);
            this.staticShutterToUse = new TU8();
        }

        /// <summary>
        /// Values are stored as given; the constructor does not compare the two thresholds, so
        /// their ordering is left to the caller.
        /// </summary>
        public SetShutterStrategyRequest(ShutterStrategy strategy, TU8 lumiThresholdUpper, TU8 lumiThresholdLower, TU8 staticShutterToUse)
        {
            this.strategy = strategy;
            this.lumiThresholdUpper = lumiThresholdUpper;
            this.lumiThresholdLower = lumiThresholdLower;
            this.staticShutterToUse = staticShutterToUse;
        }

        #endregion

        #region Properties

        public ShutterStrategy Strategy
        {
            get
            {
                return this.strategy;
            }
            set
            {
                this.strategy = value;
            }
        }

        public TU8 LumiThresholdUpper
        {
            get
            {
                return this.lumiThresholdUpper;
            }
            set
            {
                this.lumiThresholdUpper = value;
            }
        }

        public TU8 LumiThresholdLower
        {
            get
            {
                return this.lumiThresholdLower;
            }
            set
            {
                this.lumiThresholdLower = value;
            }
        }

        public TU8 StaticShutterToUse
        {
            get
            {
                return this.staticShutterToUse;
            }
            set
            {
                this.staticShutterToUse = value;
            }
        }

        #endregion

        #region CalrivoSerializable Overrides

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// This must match FuncIdValue and SetShutterStrategyResponse.Func_Id for the request and
        /// reply to pair up.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 0x08;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetShutterStrategy";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x05;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        /// <summary>
        /// Fields are read in a fixed order: the enum through ReadEnum and a cast, then the upper
        /// threshold, the lower threshold and the static shutter as single TU8 values. count is not
        /// used. A failure part-way through leaves the earlier fields updated, sets Parsed to
        /// Failed and rethrows.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.strategy = (ShutterStrategy)CalrivoSerializeRoot.ReadEnum<ShutterStrategy>(reader);
                Globals.UnPack<TU8>(reader, out this.lumiThresholdUpper);
                Globals.UnPack<TU8>(reader, out this.lumiThresholdLower);
                Globals.UnPack<TU8>(reader, out this.staticShutterToUse);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion

        #region Fields

        private ShutterStrategy strategy;
        private TU8 lumiThresholdUpper;
        private TU8 lumiThresholdLower;
        private TU8 staticShutterToUse;

        public const byte FuncIdValue = 0x08;

        #endregion
    }
}
