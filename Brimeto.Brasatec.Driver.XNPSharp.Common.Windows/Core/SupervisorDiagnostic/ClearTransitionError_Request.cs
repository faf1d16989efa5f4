/*
 * Describes the outgoing ClearTransitionError command. It holds a device type and a device serial
 * and writes them as the payload. Fixed overrides supply its id, name, interface id and default
 * timeout.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class ClearTransitionError_Request : DeviceRequest<ClearTransitionError_Request>
	{
		#region Private Fields

		private TU8 _DeviceType;
		private TU32 _DeviceSerial;

		#endregion Private Fields

		#region Public Constructors

		/// <summary>
		/// Starts both fields as new instances, so ToBinaryStream has values to write on an
		/// instance that was never filled in.
		/// </summary>
		public ClearTransitionError_Request()
		{
			_DeviceType = new TU8();
			_DeviceSerial = new TU32();
		}

		public ClearTransitionError_Request(TU8 deviceType, TU32 deviceSerial)
		{
			_DeviceType = deviceType;
			_DeviceSerial = deviceSerial;
		}

		#endregion Public Constructors
		

		#region Public Properties

		public TU8 DeviceType
		{
			get => _DeviceType;
			set => _DeviceType = value;
		}

		public TU32 DeviceSerial
		{
			get => _DeviceSerial;
			set => _DeviceSerial = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The field order here is the wire layout: type first, then serial. Swapping these
				// lines changes the bytes that are sent.
				_DeviceType.ToBinaryStream(writer);
				_DeviceSerial.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		#endregion Public Methods

		#region Public Members

		/// <summary>
		/// Same value as Func_Id and as ClearTransitionError_Response.Id, which pairs this request
		/// with its reply.
		/// </summary>
		public const byte Id = 9;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 0x09;

		public override string Func_Name => "ClearTransitionError";

		public override byte Func_InterfaceId => 0xFE;
		public override TU16 DefaultTimeOut => (TU16) 2;

		#endregion Public Properties
	}
}
