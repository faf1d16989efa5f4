using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// The brightness range a camera takes (GetBrightnessLimitsResponse), in the TS16 unit of
    /// BrightnessRequest.
    /// </summary>
    [Data()]
    internal class BrightnessRange : DeviceValueType
    {
        private TS16 _Min;
        private TS16 _Max;

        public const UInt16 TypeCode = 6960;

        public BrightnessRange()
        {
            this._Min = new TS16();
            this._Max = new TS16();
        }

        public TS16 Min
        {
            get { return _Min; }
            set { _Min = value; }
        }

        public TS16 Max
        {
            get { return _Max; }
            set { _Max = value; }
        }

        public override UInt16 Type_Id
        {
            get { return TypeCode; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            this._Min.ToBinaryStream(writer);
            this._Max.ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try
            {
                Globals.UnPack<TS16>(reader, out this._Min);
                Globals.UnPack<TS16>(reader, out this._Max);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// The gain and exposure time ranges a camera takes (GetExposureLimitsResponse), in the units
    /// of SetExposureSettingsRequest (gain TU32, exposure time TD32).
    /// </summary>
    [Data()]
    internal class GainTimeRange : DeviceValueType
    {
        private TU32 _MinGain;
        private TU32 _MaxGain;
        private TD32 _MinExposureTime;
        private TD32 _MaxExposureTime;

        public const UInt16 TypeCode = 6961;

        public GainTimeRange()
        {
            this._MinGain = new TU32();
            this._MaxGain = new TU32();
            this._MinExposureTime = new TD32();
            this._MaxExposureTime = new TD32();
        }

        public TU32 MinGain
        {
            get { return _MinGain; }
            set { _MinGain = value; }
        }

        public TU32 MaxGain
        {
            get { return _MaxGain; }
            set { _MaxGain = value; }
        }

        public TD32 MinExposureTime
        {
            get { return _MinExposureTime; }
            set { _MinExposureTime = value; }
        }

        public TD32 MaxExposureTime
        {
            get { return _MaxExposureTime; }
            set { _MaxExposureTime = value; }
        }

        public override UInt16 Type_Id
        {
            get { return TypeCode; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            this._MinGain.ToBinaryStream(writer);
            this._MaxGain.ToBinaryStream(writer);
            this._MinExposureTime.ToBinaryStream(writer);
            this._MaxExposureTime.ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try
            {
                Globals.UnPack<TU32>(reader, out this._MinGain);
                Globals.UnPack<TU32>(reader, out this._MaxGain);
                Globals.UnPack<TD32>(reader, out this._MinExposureTime);
                Globals.UnPack<TD32>(reader, out this._MaxExposureTime);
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
