/*
 * Builds and reads the request for command 13 on interface 48. Its payload is a single
 * CalibrationPointCount enum value. A caller sets the point count through the constructor or
 * NumberOfPoints, and ToBinaryStream then writes it. ParseBinaryStream reads the same enum back
 * and marks the message Complete, or Failed if reading throws.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class CalibrateTiltOffsetRequest : DeviceRequest<CalibrateTiltOffsetRequest>
    {
        public const byte CommandCode = 13;
        /// <summary>
        /// Holds the enum's zero value when the parameterless constructor is used, so serializing
        /// before NumberOfPoints is set sends that default.
        /// </summary>
        private CalibrationPointCount m_NumOfPoints = default(CalibrationPointCount);

        public CalibrateTiltOffsetRequest() :
            base()
        {
        }

        public CalibrateTiltOffsetRequest(CalibrationPointCount numberOfPoints)
        {
            this.m_NumOfPoints = numberOfPoints;
        }

        public CalibrationPointCount NumberOfPoints
        {
            get
            {
                return this.m_NumOfPoints;
            }
            set
            {
                this.m_NumOfPoints = value;
            }
        }

        /// <summary>
        /// The attribute only records false as a default for designers and serializers; the getter
        /// is what fixes the value.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return CommandCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "CalibrateTiltOffset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 48;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16) (ushort) 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The enum is boxed to object for the shared writer. The catch below rethrows
                // unchanged, so the original stack trace reaches the caller.
                CalrivoSerializeRoot.WriteEnum<CalibrationPointCount>((object)this.m_NumOfPoints, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Parsed becomes Complete only after the read returns. A short or bad stream sets
                // the status to Failed, and the exception still reaches the caller.
                this.m_NumOfPoints = (CalibrationPointCount)CalrivoSerializeRoot.ReadEnum<CalibrationPointCount>(reader);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
