using System.ComponentModel;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable     // Inhibit all warnings

namespace Brimeto.Core.InstrumentConnect
{
	/// <summary>
	/// Event sent from Supervisor to a client when Prepare operation is complete
	/// </summary>
     [DeviceEvent]
    internal class PrepareComplete_Event  : DeviceEventFromServer<PrepareComplete_Event>
	{
		/// <summary>
		/// Prepare function Id
		/// </summary>
		public const byte Id = 0x01;
		
		/// <summary>
		/// PrepareStatus of the request
		/// </summary>
		private PrepareStatus _Status;
		
		/// <summary>
		/// Gets or sets the status.
		/// </summary>
		/// <value>The status.</value>
		public PrepareStatus Status
		{
			get
			{
				return _Status;
			}

			set
			{
				_Status = value;
			}
		}

		/// <summary>
		/// Session handle created by the supervisor for this supervisor/client connection
		/// </summary>
		private SessionInfo _Session;
		
		/// <summary>
		/// Gets or sets the session.
		/// </summary>
		/// <value>The session.</value>
		public Brimeto.Core.Supervisor.SessionInfo Session
		{
			get
			{
				return _Session;
			}

			set
			{
				_Session = value;
			}
		}

		/// <summary>
		/// ClientId from a previous call to Prepare.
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
		/// Reports the Supervisor's current system state
		/// </summary>
		private StateId _CurrentState;
		
		/// <summary>
		/// Gets or sets the state of the current.
		/// </summary>
		/// <value>The state of the current.</value>
		public Brimeto.Core.Supervisor.StateId CurrentState
		{
			get
			{
				return _CurrentState;
			}

			set
			{
				_CurrentState = value;
			}
		}

		/// <summary>
		/// Reports a list of devices which are prepared, with their
		/// function handlers
		/// </summary>
		private TArray<DeviceHandlerInfo> _Devices;
		
		/// <summary>
		/// Gets or sets the devices.
		/// </summary>
		/// <value>The devices.</value>
		public Brimeto.Core.CommonTypes.DeviceHandlerInfo[] Devices
		{
			get
			{
				// The array is produced by converting the wrapped field on each get, so changing
				// an element of the returned array may not reach _Devices; assign the whole array
				// through the setter instead.
				return (DeviceHandlerInfo[])_Devices;
			}

			set
			{
				_Devices = (TArray<DeviceHandlerInfo>)value;
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="PrepareComplete_Event"/> class.
		/// Constructor with no parameters
		/// </summary>
		public PrepareComplete_Event()
		{
			// Every field starts as an empty value rather than null, so a default instance can be
			// used or serialized without null checks.
			_Status = PrepareStatus.None;
			_Session = new SessionInfo();
			_ClientId = new TStringA();
			_CurrentState = StateId.None;
			_Devices = new TArray<DeviceHandlerInfo>();
			
		} //default

		/// <summary>
		/// Initializes a new instance of the <see cref="PrepareComplete_Event"/> class.
		/// Constructor with parameter for each member in the structure
		/// </summary>
		/// <param name="status">The status.</param>
		/// <param name="session">The session.</param>
		/// <param name="clientId">The client id.</param>
		/// <param name="currentState">State of the current.</param>
		/// <param name="devices">The devices.</param>
		public PrepareComplete_Event(
		                             PrepareStatus status,
		                             Brimeto.Core.Supervisor.SessionInfo session,
		                             Brimeto.Types.TStringA clientId,
		                             Brimeto.Core.Supervisor.StateId currentState,
		                             TArray<DeviceHandlerInfo> devices)
		{
			// The arguments are stored as given, with no null check and no copy, so a null
			// argument leaves a null field behind.
			_Status = status;
			_Session = session;
			_ClientId = clientId;
			_CurrentState = currentState;
			_Devices = devices;
			
		} //End of full constructor

		/// <summary>
		/// Gets the function id.
		/// </summary>
		/// <value>The function id.</value>
		public override byte Func_Id
		{
			get
			{
				// Function id 0x01 is also used by Prepare_Request and Prepare_Response; only the
				// message kind tells this event apart from them.
				return Id;
			}
		}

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
		/// Gets the name of the func.
		/// </summary>
		/// <value>The name of the func.</value>
		public override string Func_Name
		{
			get
			{
				return "PrepareComplete";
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
				// Interface 252 groups this event with the Prepare request and response; the pair
				// of interface id and function id selects the message.
				return 252;
			}
		}
	} //End of DeviceEventAutoIncGen:PrepareComplete_Event
} //End of namespace
