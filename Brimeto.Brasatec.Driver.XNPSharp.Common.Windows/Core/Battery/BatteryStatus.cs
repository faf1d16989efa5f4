/*
 * Holds one snapshot of main and backup battery state as a device value type: AC line, flags,
 * charge percent, life times, electrical readings, consumed charge and chemistry. Instances are
 * filled by either constructor or by the property setters. ToBinaryStream writes them to a
 * BinaryWriter in a fixed field order. Equals and the == and != operators compare them field by
 * field, and GetHashCode returns a constant so it never disagrees with that value equality.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Battery{
    [Data]
    internal class BatteryStatus : DeviceValueType
    {
        #region Variables
        /// <summary>
        /// ToBinaryStream writes these fields in this declaration order, so the list also describes
        /// the byte layout of the record.
        /// </summary>
        private Ac m_acLine;
        private Flag m_batteryFlag;
        private TU32 m_batteryLifePercent;
        private TU32 m_batteryLifeTime;
        private TU32 m_batteryFullLifeTime;
        /// <summary>
        /// The backup group mirrors the main group: a flag, then charge percent, remaining life
        /// time and full life time.
        /// </summary>
        private Flag m_backupBatteryFlag;
        private TU32 m_backupBatteryLifePercent;
        private TU32 m_backupBatteryLifeTime;
        private TU32 m_backupBatteryFullLifeTime;

        /// <summary>
        /// The readings below are TD32 values built from floats, except the consumed-charge
        /// counter, which is a TS32 built from an integer.
        /// </summary>
        private TD32 m_batteryVoltage;
        private TD32 m_batteryCurrent;
        private TD32 m_batteryAverageCurrent;
        private TD32 m_batteryAverageInterval;
        private TS32 m_batterymAHourConsumed;
        private TD32 m_batteryTemperature;
        private TD32 m_backupBatteryVoltage;

        private Chemistry m_batteryChemistry;

        /// <summary>
        /// Exposed through the Type_Id override. As a public const, its value is also compiled into
        /// any caller that references it directly, so changing it requires rebuilding those
        /// callers.
        /// </summary>
        public const ushort TypeId = 24577;
        #endregion

        #region Constructors
        /// <summary>
        /// Starts every enum at its Unknown member and every numeric at zero, so any two
        /// default-constructed instances compare equal under Equals.
        /// </summary>
        public BatteryStatus() {
            m_acLine =  Ac.UnknownAcPower;
            m_batteryFlag =  Flag.UnknownBatteryFlag;
            m_batteryLifePercent =  new TU32(0);
            m_batteryLifeTime =  new TU32(0);
            m_batteryFullLifeTime =  new TU32(0);
            m_backupBatteryFlag =  Flag.UnknownBatteryFlag;
            m_backupBatteryLifePercent =  new TU32(0);
            m_backupBatteryLifeTime =  new TU32(0);
            m_backupBatteryFullLifeTime =  new TU32(0);

            m_batteryVoltage =  new TD32(0f);
            m_batteryCurrent =  new TD32(0f);
            m_batteryAverageCurrent =  new TD32(0f);
            m_batteryAverageInterval =  new TD32(0f);
            m_batterymAHourConsumed =  new TS32(0);
            m_batteryTemperature =  new TD32(0f);
            m_backupBatteryVoltage =  new TD32(0f);
            m_batteryChemistry = Chemistry.UnknownBatteryChemistry;
        }

        /// <summary>
        /// Parameters follow the field declaration order, which is also the serialized order. Each
        /// argument is stored as given, with no range or consistency checks.
        /// </summary>
        public BatteryStatus(Ac acLine, Flag batteryFlag, TU32 batteryLifePercent, 
                             TU32 batteryLifeTime, TU32 batteryFullLifeTime, 
                             Flag backupBatteryFlag, TU32 backupBatteryLifePercent,
                             TU32 backupBatteryLifeTime, TU32 backupBatteryFullLifeTime,
                             TD32 batteryVoltage, TD32 batteryCurrent,
                             TD32 batteryAverageCurrent, TD32 batteryAverageInterval,
                             TS32 batterymAHourConsumed, TD32 batteryTemperature, 
                             TD32 backupBatteryVoltage,Chemistry batteryChemistry)
        {
            m_acLine =  acLine;
            m_batteryFlag =  batteryFlag;
            m_batteryLifePercent =  batteryLifePercent;
            m_batteryLifeTime =  batteryLifeTime;
            m_batteryFullLifeTime =  batteryFullLifeTime;
            m_backupBatteryFlag =  backupBatteryFlag;
            m_backupBatteryLifePercent =  backupBatteryLifePercent ;
            m_backupBatteryLifeTime =  backupBatteryLifeTime;
            m_backupBatteryFullLifeTime =  backupBatteryFullLifeTime;

            m_batteryVoltage =  batteryVoltage;
            m_batteryCurrent =  batteryCurrent;
            m_batteryAverageCurrent =  batteryAverageCurrent;
            m_batteryAverageInterval =  batteryAverageInterval;
            m_batterymAHourConsumed =  batterymAHourConsumed;
            m_batteryTemperature =  batteryTemperature;
            m_backupBatteryVoltage =  backupBatteryVoltage;
            m_batteryChemistry = batteryChemistry;
        }
#endregion

        #region Properties

        /// <summary>
        /// Every property below is a plain get/set over its field, with no validation and no change
        /// notification.
        /// </summary>
        public Ac AcLine {
            get { return m_acLine; }
            set { m_acLine = value; }
        }
        public Flag BatteryFlag
        {
            get { return m_batteryFlag; }
            set { m_batteryFlag = value; }
        }
        public TU32 BatteryLifePercent
        {
            get { return m_batteryLifePercent; }
            set { m_batteryLifePercent = value; }
        }
        public TU32 BatteryLifeTime
        {
            get { return m_batteryLifeTime; }
            set { m_batteryLifeTime = value; }
        }
        public TU32 BatteryFullLifeTime
        {
            get { return m_batteryFullLifeTime; }
            set { m_batteryFullLifeTime = value; }
        }
        public Flag BackupBatteryFlag
        {
            get { return m_backupBatteryFlag; }
            set { m_backupBatteryFlag = value; }
        }
        public TU32 BackupBatteryLifePercent
        {
            get { return m_backupBatteryLifePercent; }
            set { m_backupBatteryLifePercent = value; }
        }
        public TU32 BackupBatteryLifeTime
        {
            get { return m_backupBatteryLifeTime; }
            set { m_backupBatteryLifeTime = value; }
        }
        public TU32 BackupBatteryFullLifeTime
        {
            get { return m_backupBatteryFullLifeTime; }
            set { m_backupBatteryFullLifeTime = value; }
        }
        public TD32 BatteryVoltage
        {
            get { return m_batteryVoltage; }
            set { m_batteryVoltage = value; }
        }
        public TD32 BatteryCurrent
        {
            get { return m_batteryCurrent; }
            set { m_batteryCurrent = value; }
        }
        public TD32 BatteryAverageCurrent
        {
            get { return m_batteryAverageCurrent; }
            set { m_batteryAverageCurrent = value; }
        }
        public TD32 BatteryAverageInterval
        {
            get { return m_batteryAverageInterval; }
            set { m_batteryAverageInterval = value; }
        }
        public TS32 BatterymAHourConsumed
        {
            get { return m_batterymAHourConsumed; }
            set { m_batterymAHourConsumed = value; }
        }
        public TD32 BatteryTemperature
        {
            get { return m_batteryTemperature; }
            set { m_batteryTemperature = value; }
        }
        public TD32 BackupBatteryVoltage
        {
            get { return m_backupBatteryVoltage; }
            set { m_backupBatteryVoltage = value; }
        }
        public Chemistry BatteryChemistry
        {
            get { return m_batteryChemistry; }
            set { m_batteryChemistry = value; }
        }

        /// <summary>
        /// Override of the base member that reports the TypeId constant for this record.
        /// </summary>
        public override ushort Type_Id { get { return TypeId; } }

    #endregion 
        
        #region IandO
        /// <summary>
        /// Writes 17 values in declaration order. The four enums go through
        /// CalrivoSerializeRoot.WriteEnum, and each wrapper value serializes itself. A reader must
        /// consume the same sequence, so inserting or reordering a field changes the layout on both
        /// sides.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {

                CalrivoSerializeRoot.WriteEnum<Ac>(m_acLine, writer);
                CalrivoSerializeRoot.WriteEnum<Flag>(m_batteryFlag, writer);


                m_batteryLifePercent.ToBinaryStream(writer);
                m_batteryLifeTime.ToBinaryStream(writer);
                m_batteryFullLifeTime.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Flag>(m_backupBatteryFlag, writer);

                m_backupBatteryLifePercent.ToBinaryStream(writer);
                m_backupBatteryLifeTime.ToBinaryStream(writer);
                m_backupBatteryFullLifeTime.ToBinaryStream(writer);

                m_batteryVoltage.ToBinaryStream(writer);
                m_batteryCurrent.ToBinaryStream(writer);
                m_batteryAverageCurrent.ToBinaryStream(writer);
                m_batteryAverageInterval.ToBinaryStream(writer);

                m_batterymAHourConsumed.ToBinaryStream(writer);
                m_batteryTemperature.ToBinaryStream(writer);
                m_backupBatteryVoltage.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Chemistry>(m_batteryChemistry, writer);
            }
            catch (Exception)
            {
                // A bare throw passes the original exception and its stack trace to the caller
                // unchanged.
                throw;
            }
        }

        #endregion

        #region Overridable operators and functions,etc
        /// <summary>
        /// A constant hash keeps equal instances hashing equal whatever their fields, but it places
        /// every instance in the same hash-table bucket.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            // Any other runtime type, including a subclass of BatteryStatus, is handed to the base
            // Equals instead of being rejected.
            if (obj.GetType() != typeof(BatteryStatus))
            {
                return base.Equals(obj);
            }
            BatteryStatus b = (BatteryStatus)obj;
            // Fields are compared in declaration order and the first mismatch returns false. For
            // example, two snapshots that differ only in BatteryTemperature pass the first
            // fourteen checks and fail at the fifteenth.
            if ((m_acLine.Equals(b.m_acLine)) == false)
                return false;
            if ((m_batteryFlag.Equals(b.m_batteryFlag)) == false)
                return false;
            if ((m_batteryLifePercent.Equals(b.m_batteryLifePercent)) == false)
                return false;
            if ((m_batteryLifeTime.Equals(b.m_batteryLifeTime)) == false)
                return false;
            if ((m_batteryFullLifeTime.Equals(b.m_batteryFullLifeTime)) == false)
                return false;
            if ((m_backupBatteryFlag.Equals(b.m_backupBatteryFlag)) == false)
                return false;
            if ((m_backupBatteryLifePercent.Equals(b.m_backupBatteryLifePercent)) == false)
                return false;
            if ((m_backupBatteryLifeTime.Equals(b.m_backupBatteryLifeTime)) == false)
                return false;
            if ((m_backupBatteryFullLifeTime.Equals(b.m_backupBatteryFullLifeTime)) == false)
                return false;
            if ((m_batteryVoltage.Equals(b.m_batteryVoltage)) == false)
                return false;
            if ((m_batteryCurrent.Equals(b.m_batteryCurrent)) == false)
                return false;
            if ((m_batteryAverageCurrent.Equals(b.m_batteryAverageCurrent)) == false)
                return false;
            if ((m_batteryAverageInterval.Equals(b.m_batteryAverageInterval)) == false)
                return false;
            if ((m_batterymAHourConsumed.Equals(b.m_batterymAHourConsumed)) == false)
                return false;
            if ((m_batteryTemperature.Equals(b.m_batteryTemperature)) == false)
                return false;
            if ((m_backupBatteryVoltage.Equals(b.m_backupBatteryVoltage)) == false)
                return false;
            if ((m_batteryChemistry.Equals(b.m_batteryChemistry)) == false)
                return false;

            return true;
        }

        /// <summary>
        /// The casts to object make the null tests use reference comparison instead of recursing
        /// into this operator.
        /// </summary>
        public static bool operator == (BatteryStatus a, BatteryStatus b)
        {
            if ((object)a == null && (object)b == null)
                return true;
            if ((object)a == null)
                return false;
            // If b is null, Equals returns false at its first check, so a non-null a never equals
            // null.
            return (bool)a.Equals(b);
        }

        public static bool operator != (BatteryStatus a, BatteryStatus b)
        {
            return !(a == b);
        }
        #endregion
    }
}
