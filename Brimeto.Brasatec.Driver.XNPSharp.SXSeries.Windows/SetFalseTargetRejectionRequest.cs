/*
 * A request with function id 0x06 on interface 0x05 that carries five settings: an on/off flag, a
 * window height and width, a noise level and an automatic-settings flag. ToBinaryStream writes
 * them in that order and ParseBinaryStream reads them back in the same order, so the two methods
 * must change together. The outcome of parsing is recorded in the base Parsed status.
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
    class SetFalseTargetRejectionRequest : DeviceRequest<SetFalseTargetRejectionRequest>
    {
        #region Constructors

        /// <summary>
        /// Both flags start as default TBool values, while the window height, window width and
        /// noise level each default to 10.
        /// </summary>
        public SetFalseTargetRejectionRequest()
        {
            this.isActive = new TBool();
            this.windowHeight = new TU32(10);
            this.windowWidth = new TU32(10);
            this.noiseLevel = new TU8(10);
            this.autoSettings = new TBool();
        }

        /// <summary>
        /// Arguments are stored as given with no range checks; for example, a noiseLevel of 0 or
        /// window sizes of 0 pass straight through to the payload.
        /// </summary>
        public SetFalseTargetRejectionRequest(TBool isActive, TU32 windowHeight, TU32 windowWidth, TU8 noiseLevel, TBool autoSettings)
        {
            this.isActive = isActive;
            this.windowHeight = windowHeight;
            this.windowWidth = windowWidth;
            this.noiseLevel = noiseLevel;
            this.autoSettings = autoSettings;
        }

        #endregion

        #region Properties

        public TBool IsActive
        {
            get
            {
                return this.isActive;
            }
            set
            {
                this.isActive = value;
            }
        }

        public TU32 WindowHeight
        {
            get
            {
                return this.windowHeight;
            }
            set
            {
                this.windowHeight = value;
            }
        }

        public TU32 WindowWidth
        {
            get
            {
                return this.windowWidth;
            }
            set
            {
                this.windowWidth = value;
            }
        }

        public TU8 NoiseLevel
        {
            get
            {
                return this.noiseLevel;
            }
            set
            {
                this.noiseLevel = value;
            }
        }

        public TBool AutoSettings
        {
            get
            {
                return this.autoSettings;
            }
            set
            {
                this.autoSettings = value;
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
        /// This must agree with FuncIdValue and with SetFalseTargetRejectionResponse.Func_Id, so
        /// that the reply pairs with this request.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 0x06;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetFalseTargetRejection";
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
        /// The payload layout is TBool, TU32, TU32, TU8, TBool. Swapping height and width here
        /// without doing the same in ParseBinaryStream would silently exchange the two values on a
        /// round trip.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.isActive.ToBinaryStream(writer);
                this.windowHeight.ToBinaryStream(writer);
                this.windowWidth.ToBinaryStream(writer);
                this.noiseLevel.ToBinaryStream(writer);
                this.autoSettings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// count is not used; the five fields are unpacked in the order they were written. If any
        /// unpack throws, the fields read before it keep their new values, Parsed becomes Failed,
        /// and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TBool>(reader, out this.isActive);
                Globals.UnPack<TU32>(reader, out this.windowHeight);
                Globals.UnPack<TU32>(reader, out this.windowWidth);
                Globals.UnPack<TU8>(reader, out this.noiseLevel);
                Globals.UnPack<TBool>(reader, out this.autoSettings);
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

        private TBool isActive;
        private TU32 windowHeight;
        private TU32 windowWidth;
        private TU8 noiseLevel;
        private TBool autoSettings;
        public const byte FuncIdValue = 0x06;

        #endregion
    }
}
