/*
 * Builds a RunProcess request, function 19 on interface 254. It carries flags, an application
 * path, a command line, a working directory and two console targets. The object is filled through
 * its constructors or properties, and ToBinaryStream then writes the six fields in declaration
 * order.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;
using Brimeto.Core.SupervisorDiagnostic;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class RunProcess_Request : DeviceRequest<RunProcess_Request>
	{
		/// <summary>
		/// The value is passed through as a raw TU32, and no bits are interpreted in this class.
		/// </summary>
		private TU32 flags;
		private TStringW applicationFullpathW;
		private TStringW commandLine;
		private TStringW workingDir;
		private ConsoleTarget consoleOutput;
		private ConsoleTarget consoleError;
		
		public const byte Id = 19;
		
		/// <summary>
		/// Each field gets a new default instance, so no field is left unset when a default request
		/// is serialized.
		/// </summary>
		public RunProcess_Request()
		{
			flags = new TU32();
			applicationFullpathW = new TStringW();
			commandLine = new TStringW();
			workingDir = new TStringW();
			consoleOutput = new ConsoleTarget();
			consoleError = new ConsoleTarget();
		}
		
		/// <summary>
		/// Arguments are stored as given, without checks, and ToBinaryStream later writes each one
		/// as it stands.
		/// </summary>
		public RunProcess_Request(TU32 flags, TStringW applicationFullpathW, TStringW commandLine, TStringW workingDir, ConsoleTarget consoleOutput, ConsoleTarget consoleError)
		{
			this.flags = flags;
			this.applicationFullpathW = applicationFullpathW;
			this.commandLine = commandLine;
			this.workingDir = workingDir;
			this.consoleOutput = consoleOutput;
			this.consoleError = consoleError;
		}

		public TU32 Flags { get { return flags; } set { flags = value; } }
		public TStringW ApplicationFullpathW { get { return applicationFullpathW; } set { applicationFullpathW = value; } }
		public TStringW CommandLine { get { return commandLine; } set { commandLine = value; } }
		public TStringW WorkingDir { get { return workingDir; } set { workingDir = value; } }
		public ConsoleTarget ConsoleOutput { get { return consoleOutput; } set { consoleOutput = value; } }
		public ConsoleTarget ConsoleError { get { return consoleError; } set { consoleError = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "RunProcess"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 3; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				// The order is flags, application path, command line, working directory, output
				// target, then error target. Any reader of this body must follow the same
				// sequence.
				this.flags.ToBinaryStream(writer);
				this.applicationFullpathW.ToBinaryStream(writer);
				this.commandLine.ToBinaryStream(writer);
				this.workingDir.ToBinaryStream(writer);
				this.consoleOutput.ToBinaryStream(writer);
				this.consoleError.ToBinaryStream(writer);
			} 
			catch (Exception ) 
			{ 
				throw; 
			}
		}
	}
	
}
