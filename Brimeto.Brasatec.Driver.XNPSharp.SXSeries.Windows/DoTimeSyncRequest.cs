/*
 * Carries the command 12 request, whose payload is four TBool flags that default to false. The
 * four-argument constructor or the Status properties set the flags. ToBinaryStream writes them in
 * a fixed order: PCS, EDM, deflection, target. A receiver has to read them in that same order.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class DoTimeSyncRequest : DeviceRequest<DoTimeSyncRequest>
    {
        /// <summary>
        /// Func_Id returns this value, which equals DoTimeSyncResponse.CommandCode.
        /// </summary>
        public const byte MessageId = 12;
        /// <summary>
        /// Each flag starts as a new TBool(false), so an object built with the parameterless
        /// constructor sends four false values.
        /// </summary>
        private TBool m_InitTarget = new TBool(false);
        private TBool m_InitElectronicPCS = new TBool(false);
        private TBool m_InitEDM = new TBool(false);
        private TBool m_InitDeflection = new TBool(false);

        public DoTimeSyncRequest() :
            base()
        {
        }

        /// <summary>
        /// The parameters come in the order pcs, edm, deflection, tracker, which is not the field
        /// declaration order. The tracker argument is stored in m_InitTarget and exposed as
        /// TrackerStatus.
        /// </summary>
        public DoTimeSyncRequest(
          TBool pcs,
          TBool edm,
          TBool deflection,
          TBool tracker)
        {
            this.m_InitElectronicPCS = pcs;
            this.m_InitEDM = edm;
            this.m_InitDeflection = deflection;
            this.m_InitTarget = tracker;
        }

        public TBool PcsStatus
        {
            get
            {
                return this.m_InitElectronicPCS;
            }
            set
            {
                this.m_InitElectronicPCS = value;
            }
        }

        public TBool EdmStatus
        {
            get
            {
                return this.m_InitEDM;
            }
            set
            {
                this.m_InitEDM = value;
            }
        }

        public TBool DeflectionStatus
        {
            get
            {
                return this.m_InitDeflection;
            }
            set
            {
                this.m_InitDeflection = value;
            }
        }

        /// <summary>
        /// Reads and writes m_InitTarget, the flag written last in ToBinaryStream.
        /// </summary>
        public TBool TrackerStatus
        {
            get
            {
                return this.m_InitTarget;
            }
            set
            {
                this.m_InitTarget = value;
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
                return MessageId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "DoTimeSync";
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
                // The write order is the payload layout, so reordering these four lines would
                // change which flag lands in each position for the receiver.
                this.m_InitElectronicPCS.ToBinaryStream(writer);
                this.m_InitEDM.ToBinaryStream(writer);
                this.m_InitDeflection.ToBinaryStream(writer);
                this.m_InitTarget.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
