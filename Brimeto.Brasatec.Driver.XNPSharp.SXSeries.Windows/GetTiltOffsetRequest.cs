/*
 * Encodes the command 14 request, whose only field is a CalibrationPointCount taken from the
 * constructor or NumberOfPoints. ToBinaryStream writes it as an enum, and ParseBinaryStream reads
 * it back. Parsing sets Parsed to Complete on success, or to Failed before rethrowing on error.
 * The layout is the same single enum as the command 13 calibration request.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class GetTiltOffsetRequest : DeviceRequest<GetTiltOffsetRequest>
    {
        public const byte CommandCode = 14;
        /// <summary>
        /// Holds default(CalibrationPointCount) until it is set; an object from the parameterless
        /// constructor sends this value.
        /// </summary>
        private CalibrationPointCount m_NumOfPoints = default(CalibrationPointCount);

        public GetTiltOffsetRequest() :
            base()
        {
        }

        /// <summary>
        /// Accepts any enum value, including ones outside the declared members, because no check is
        /// made.
        /// </summary>
        public GetTiltOffsetRequest(CalibrationPointCount numberOfPoints)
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
                return "GetTiltOffset";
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
                // WriteEnum takes an object, so the enum is boxed; the surrounding catch only
                // rethrows.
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
                // ReadEnum returns object, hence the cast back to CalibrationPointCount. Parsed
                // turns Complete only after the cast succeeds.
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
