/*
 * Sends command 56 under the name RelativeTurnTo, carrying three TD64 values: accuracy, horizontal
 * angle and vertical angle. ToBinaryStream writes them in exactly that order, each through its
 * DeviceValueType serializer. Its answer, RelativeTurnToResponse2, carries no data.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class RelativeTurnToRequest2 : DeviceRequest<RelativeTurnToRequest2>
	{
		private TD64 accuracy;

		private TD64 horizontalAngle;

		private TD64 verticalAngle;

		public const byte CommandId = 56;

		public RelativeTurnToRequest2()
		{
			this.accuracy = new TD64();
			this.horizontalAngle = new TD64();
			this.verticalAngle = new TD64();
		}

		/// <summary>
		/// The angle parameters are named hAngle and vAngle but are stored in horizontalAngle and
		/// verticalAngle; the argument order matches the write order.
		/// </summary>
		public RelativeTurnToRequest2(TD64 accuracy, TD64 hAngle, TD64 vAngle)
		{
			this.accuracy = accuracy;
			this.horizontalAngle = hAngle;
			this.verticalAngle = vAngle;
		}

		public TD64 Accuracy
		{
			get
			{
				return this.accuracy;
			}
			set
			{
				this.accuracy = value;
			}
		}

		public TD64 HorizontalAngle
		{
			get
			{
				return this.horizontalAngle;
			}
			set
			{
				this.horizontalAngle = value;
			}
		}

		public TD64 VerticalAngle
		{
			get
			{
				return this.verticalAngle;
			}
			set
			{
				this.verticalAngle = value;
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
				return CommandId;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "RelativeTurnTo";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)0;
			}
		}

		/// <summary>
		/// Accuracy goes first, then horizontal, then vertical; swapping these lines changes the
		/// byte layout of the payload.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.accuracy).ToBinaryStream(writer);
				((DeviceValueType)this.horizontalAngle).ToBinaryStream(writer);
				((DeviceValueType)this.verticalAngle).ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
