using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable     // Inhibit all warnings

namespace Brimeto.Core.InstrumentConnect
{
	/// <summary>
	/// Establishes a connection with the Supervisor. Once you receive a successful
	/// reply, save the SessionInfo and clientId. All other supervisor functions
	/// requires the information.
	/// </summary>
     [Request]
    internal class Prepare_Request : DeviceRequest<Prepare_Request>
	{
		/// <summary>
		/// Prepare function Id
		/// </summary>
		public const byte Id = 0x01;
		
		/// <summary>
		/// Client id; empty on the first Prepare, the id returned by the
		/// supervisor thereafter
		/// </summary>
		private TStringA _ClientId;
		
		/// <summary>
		/// Gets or sets the client id.
		/// </summary>
		/// <value>The client id.</value>
		public Brimeto.Types.TStringA ClientId
		{
			get
			{
				return _ClientId;
			}

			set
			{
				_ClientId = value;
			}
		}

		/// <summary>
		/// When the supervisor receives async device events, it will send 
		/// them to anyone who has subscribed to that device's notifications. 
		/// Of course should more than one client subscribe to a particular 
		/// device's notification, then each subscribing client will get a copy
		/// of the notification
		/// </summary>
		private TU32 _Subscriptions;
		
		/// <summary>
		/// Gets or sets the subscriptions.
		/// </summary>
		/// <value>The subscriptions.</value>
		public Brimeto.Types.TU32 Subscriptions
		{
			get
			{
				return _Subscriptions;
			}

			set
			{
				_Subscriptions = value;
			}
		}

		/// <summary>
		/// If the client is calling Prepare for the first time, then it will 
		/// send requests to Standby to take the state of the Supervisor 
		/// straight over to standby, to other normal operation states, or to 
		/// bulk/charge modes. This option has no meaning if the client is a 
		/// repeat-user and is calling Prepare to resume an old session.
		/// </summary>
		private StateId _TargetState;
		
		/// <summary>
		/// Gets or sets the state of the target.
		/// </summary>
		/// <value>The state of the target.</value>
		public Brimeto.Core.Supervisor.StateId TargetState
		{
			get
			{
				return _TargetState;
			}

			set
			{
				_TargetState = value;
			}
		}

		/// <summary>
		/// Session TimeOut is the amount of time, in seconds, in which, if
		/// no other supervisor commands are sent, then the supervisor will
		/// drop the connection.
		/// </summary>
		private TU32 _SessionTimeOut;
		
		/// <summary>
		/// Gets or sets the session time out.
		/// </summary>
		/// <value>The session time out.</value>
		public Brimeto.Types.TU32 SessionTimeOut
		{
			get
			{
				return _SessionTimeOut;
			}

			set
			{
				_SessionTimeOut = value;
			}
		}

		/// <summary>
		/// Requests that the supervisor prepares these specific devices to do
		/// work for the client.
		/// </summary>
		private TArray<DeviceInstance> _Devices;
		
		/// <summary>
		/// Gets or sets the devices.
		/// </summary>
		/// <value>The devices.</value>
		public Brimeto.Core.CommonTypes.DeviceInstance[] Devices
		{
			get
			{
				return (DeviceInstance[])_Devices;
			}

			set
			{
				_Devices = (TArray<DeviceInstance>)value;
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="Prepare_Request"/> class.
		/// Constructor with no parameters
		/// </summary>
		public Prepare_Request()
		{
			// The default instance has an empty client id, which is the form used on a first
			// Prepare.
			_ClientId = new TStringA();
			_Subscriptions = new TU32();
			_TargetState = StateId.None;
			_SessionTimeOut = new TU32();
			_Devices = new TArray<DeviceInstance>();
			
		} //default

		/// <summary>
		/// Initializes a new instance of the <see cref="Prepare_Request"/> class.
		/// Constructor with parameter for each member in the structure
		/// </summary>
		/// <param name="clientId">The client id.</param>
		/// <param name="subscriptions">The subscriptions.</param>
		/// <param name="targetState">State of the target.</param>
		/// <param name="sessionTimeOut">The session time out.</param>
		/// <param name="devices">The devices.</param>
		public Prepare_Request(
		                       Brimeto.Types.TStringA clientId,
		                       Brimeto.Types.TU32 subscriptions,
		                       Brimeto.Core.Supervisor.StateId targetState,
		                       Brimeto.Types.TU32 sessionTimeOut,
		                       TArray<DeviceInstance> devices)
		{
			_ClientId = clientId;
			_Subscriptions = subscriptions;
			_TargetState = targetState;
			_SessionTimeOut = sessionTimeOut;
			_Devices = devices;
			
		} //End of full constructor

		/// <summary>
		/// Gets a value indicating whether this instance is internal.
		/// </summary>
		/// <value><c>true</c> if this instance is internal; otherwise, <c>false</c>.</value>
   [DefaultValue(false)]
			public override bool IsInternal
		{
			get
			{
				return (false);
			}
		}

		/// <summary>
		/// Gets the function id.
		/// </summary>
		/// <value>The function id.</value>
		public override byte Func_Id
		{
			get
			{
				return Id;
			}
		}

		/// <summary>
		/// Gets the name of the func.
		/// </summary>
		/// <value>The name of the func.</value>
		public override string Func_Name
		{
			get
			{
				return "Prepare";
			}
		}

		/// <summary>
		/// Gets the func_ interface id.
		/// </summary>
		/// <value>The func_ interface id.</value>
		public override byte Func_InterfaceId
		{
			get
			{
				return 252;
			}
		}

		/// <summary>
		/// Gets the default time out.
		/// </summary>
		/// <value>The default time out.</value>
		public override TU16 DefaultTimeOut
		{
			get
			{
				// Prepare waits 3 by default, while the file transfer messages wait 30.
				return (((TU16)((TU16)3)));
			}
		}

		/// <summary>
		/// To the binary stream.
		/// </summary>
		/// <param name="writer">The writer.</param>
		public override void ToBinaryStream( BinaryWriter writer )
		{
			try
			{
				// The write order here is the wire layout, and ParseBinaryStream must read the
				// fields back in exactly this order: client id, subscriptions, target state,
				// session timeout, devices.
				_ClientId.ToBinaryStream(writer);
				_Subscriptions.ToBinaryStream(writer);
				// The target state is written as an enum through the shared serializer rather than
				// as a typed value like the fields around it.
				CalrivoSerializeRoot.WriteEnum<StateId>((object)_TargetState, writer);
				_SessionTimeOut.ToBinaryStream(writer);
				_Devices.ToBinaryStream(writer);
			}
			catch(System.Exception )
			{
				// The exception is rethrown unchanged, so a failure partway through leaves the
				// bytes already written in the writer.
				throw ;
			}
		} //ToBinaryStream

		/// <summary>
		/// Parses the binary stream.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="count">The count.</param>
		public override void ParseBinaryStream( BinaryReader reader, int count )
		{
			try
			{
				// Each unpack replaces its field, so a failure after this point leaves the earlier
				// fields holding new values and the later ones holding old values.
				Globals.UnPack<TStringA>(reader, out _ClientId);
				Globals.UnPack<TU32>(reader, out _Subscriptions);
				// This cast must stay matched to the WriteEnum call in ToBinaryStream, or every
				// field after it will be read from the wrong bytes.
				_TargetState = (StateId)CalrivoSerializeRoot.ReadEnum<StateId>(reader);
				Globals.UnPack<TU32>(reader, out _SessionTimeOut);
				Globals.UnPack<TArray<DeviceInstance>>(reader, out _Devices);
				// This is set only after all five fields have been read, so Complete means the
				// whole message was parsed.
				Parsed = ParsedStatus.Complete;
			}
			catch(System.Exception )
			{
				// Failed is recorded before the rethrow so that a caller who inspects the object
				// afterwards can tell that the parse did not finish.
				Parsed = ParsedStatus.Failed;
				throw ;
			}
		} //ParseBinaryStream
	} //End of DeviceRequestAutoIncGen:Prepare_Request
} //End of namespace
