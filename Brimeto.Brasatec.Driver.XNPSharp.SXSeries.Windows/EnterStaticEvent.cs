/*
 * Defines a payload-free event of interface 17 with function code 1: ToBinaryStream writes no
 * bytes, and ParseBinaryStream reads none and only sets Parsed to Complete. Code 1 is also used on
 * interface 26 by StartBounce, so the interface id is what tells the two apart.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [DeviceEventAttribute()]
	class EnterStaticEvent : DeviceEventFromServer<EnterStaticEvent>
	{
        public EnterStaticEvent()
        {
        }

        public override byte Func_Id {
            get { return EnterStaticCode; }
        }
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override string Func_Name {
            get { return "EnterStatic"; }
        }

        public override byte Func_InterfaceId {
            get
            {
                return 17; // Interface_Id
            }
        }
        public override void ToBinaryStream(BinaryWriter writer) {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {

                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        /// <summary>
        /// Function code reported by Func_Id; it shares the value 1 with StartBounce, which is on
        /// interface 26.
        /// </summary>
        public const byte EnterStaticCode = 1;
    }
}
