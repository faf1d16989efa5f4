/*
 * Builds the request with function id 100 on interface 1 that registers a client, carrying a TU16
 * client address, a TStringA client name and an InstrumentAccessLevel. It overrides the default
 * timeout with 2. ToBinaryStream and ParseBinaryStream handle the three fields in the same order,
 * so a request written by one can be read back by the other.
 */
using Brimeto.Types.Devices;
using System;
using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using System.IO;
using System.Xml.Serialization;
using System.ComponentModel;
#pragma warning disable 179

namespace Brimeto.Core.XnpInternal
{
	[Request]
	internal class RegisterClient_Request : DeviceRequest<RegisterClient_Request>
	{
		public const Byte Id = 100;

		private TU16 _clientAddress;

		private TStringA _clientName;

		private InstrumentAccessLevel _accessLevel;

		/// <summary>
		/// Starts with newly constructed address and name objects and the access level Locked.
		/// </summary>
		public RegisterClient_Request()
		{
			this._clientAddress = new TU16();
			this._clientName = new TStringA();
			this._accessLevel = InstrumentAccessLevel.Locked;
		}

		public RegisterClient_Request(TU16 clientAddress, TStringA clientName, InstrumentAccessLevel accessLevel)
		{
			this._clientAddress = clientAddress;
			this._clientName = clientName;
			this._accessLevel = accessLevel;
		}

		public TU16 ClientAddress
		{
			get
			{
				return this._clientAddress;
			}
			set
			{
				this._clientAddress = value;
			}
		}

		public TStringA ClientName
		{
			get
			{
				return this._clientName;
			}
			set
			{
				this._clientName = value;
			}
		}

		public InstrumentAccessLevel AccessLevel
		{
			get
			{
				return this._accessLevel;
			}
			set
			{
				this._accessLevel = value;
			}
		}

		[DefaultValue(false)]
		public override Boolean IsInternal
		{
			get { return false; }
		}

		public override Byte Func_Id
		{
			get { return 100; }
		}

		public override String Func_Name
		{
			get { return "RegisterClient"; }
		}

		public override Byte Func_InterfaceId
		{
			get { return 1; }
		}

		/// <summary>
		/// Returns the literal 2 converted to TU16 by explicit cast.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)2;}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				checked
				{
					// The wire order is address, then name, then access level, and
					// ParseBinaryStream reads them back in exactly this order, so changing one
					// side requires changing the other.
					this._clientAddress.ToBinaryStream(writer);
					this._clientName.ToBinaryStream(writer);
					CalrivoSerializeRoot.WriteEnum<InstrumentAccessLevel>(this._accessLevel, writer);
				}
			}
			catch (Exception ex)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				checked
				{
					Globals.UnPack<TU16>(reader, out this._clientAddress);
					Globals.UnPack<TStringA>(reader, out this._clientName);
					// The access level is read through ReadEnum and cast, and a failure in any of
					// the three reads sets Parsed to Failed and rethrows.
					this._accessLevel = (InstrumentAccessLevel)CalrivoSerializeRoot.ReadEnum<InstrumentAccessLevel>(reader);
					this.Parsed = ParsedStatus.Complete;
				}
			}
			catch (Exception ex)
			{
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
