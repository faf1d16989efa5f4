/*
 * Response with id 34 holding three values: a TBool active flag, an OutputRate and a
 * TrackingMode2. ToBinaryStream writes them in that order, the flag through TBool's own serializer
 * and the two enums through CalrivoSerializeRoot.WriteEnum, so any reader of this body has to take
 * the fields in the same sequence.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class GetActiveTrackingResponse2 : DeviceResponse<GetActiveTrackingResponse2>
	{
		/// <summary>
		/// Shared with GetActiveTrackingRequest2, whose code is also 34.
		/// </summary>
		public const byte ActiveTrackingCode = 34;
		TBool mIsActive;
		OutputRate mOutputRate;
		TrackingMode2 mMode;
		#region ctor / dtor
		public GetActiveTrackingResponse2()
		{
			mIsActive = new TBool();
			// Output rate starts at the enum's zero value and mode starts at Brasatec until they are
			// set.
			mOutputRate = (OutputRate)0u;
			mMode = TrackingMode2.Brasatec;
		}
		
		/// <summary>
		/// Stores the three values given without checking them.
		/// </summary>
		public GetActiveTrackingResponse2(TBool isActive, OutputRate outputRate, TrackingMode2 mode) {
			mIsActive = isActive;
			mOutputRate = outputRate;
			mMode = mode;
		}
		#endregion
		public TBool IsActive
		{
			get
			{
				return mIsActive;
			}
			set
			{
				mIsActive = value;
			}
		}
		public OutputRate OutputRate
		{
			get
			{
				return mOutputRate;
			}
			set
			{
				mOutputRate = value;
			}
		}
		public TrackingMode2 Mode
		{
			get
			{
				return mMode;
			}
			set
			{
				mMode = value;
			}
		}
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return ActiveTrackingCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "GetActiveTracking";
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
				return new TU16(0);
			}
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The order here fixes the byte layout: flag first, then output rate, then mode;
				// reordering these lines changes the bytes written.
				mIsActive.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<OutputRate>(mOutputRate, writer);
				CalrivoSerializeRoot.WriteEnum<TrackingMode2>(mMode, writer);
			}
			catch(Exception)
			{
				throw;
			}
		}
	}
}
