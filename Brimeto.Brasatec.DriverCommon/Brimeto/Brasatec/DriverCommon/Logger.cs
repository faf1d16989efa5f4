/*
 * Writes timestamped text lines to a log file through a producer-consumer queue: the public
 * logging methods format a message and enqueue it, and a background thread started by the
 * constructor takes each line and appends it to the file. The file sits in the driver log folder
 * and its name comes from the sensor name and the creation time. If that folder does not exist, no
 * queue or thread is created, and messages reach only the optional stdLog sink. Dispose completes
 * the queue, so the writer thread drains what is left and then stops.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading;
using Native;
using Brimeto.Brasatec.DriverManagement;

namespace Brimeto.Brasatec.DriverCommon
{
	/// <summary>
	/// Logger class to record log data
	/// </summary>
	public partial class Logger : IDisposable
	{
		private string logFile;

		private static readonly IDeviceStdLog stdLog;

		private BlockingCollection<string> logQueue;

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		protected virtual void Dispose(bool disposing)
		{
			if (disposing)
			{
				// The queue is null when the constructor found no log folder.
				if (logQueue != null)
				{
					logQueue.CompleteAdding();
				}
				logQueue = null;
			}
		}

		public static string GetMethodName([CallerMemberName] string method = null)
		{
			return method;
		}

		static Logger()
		{
			stdLog = null;
		}

		public Logger(string sensorName)
		{
			// An empty path fails Directory.Exists, so with no configured path no file is ever
			// created.
			string logFolder = "";
			if (!string.IsNullOrEmpty(DriverManager.DriverLogFilePath))
			{
				logFolder = DriverManager.DriverLogFilePath;
			}
			logQueue = null;
			if (!Directory.Exists(logFolder))
			{
				return;
			}
			logQueue = new BlockingCollection<string>(new ConcurrentQueue<string>());
			// Produces names like "BRASATEC-<sensor>-<yyyy-MM-dd-HH.mm.ss>.log", one file per
			// logger instance.
			string logFileName = string.Format("BRASATEC-{0}-{1:yyyy-MM-dd-HH.mm.ss}.log", sensorName, DateTime.Now);
			logFile = Path.Combine(logFolder, logFileName);
			new Thread((ThreadStart)delegate
			{
				// Captures the queue locally so the thread keeps draining it after Dispose nulls
				// the field.
				BlockingCollection<string> queue = logQueue;
				if (queue == null)
				{
					return;
				}
				while (!queue.IsCompleted)
				{
					try
					{
						// Blocks until a line arrives, and throws once the queue is completed and
						// empty.
						string item = queue.Take();
						try
						{
							// Opens and closes the file for each line, so every line is flushed as
							// soon as it is written.
							using (StreamWriter streamWriter = File.AppendText(logFile))
							{
								streamWriter.Write(item);
							}
						}
						catch (Exception ex)
						{
							string message = "Exception:Accessing Log File" + Environment.NewLine + ex.Message + Environment.NewLine + ex.StackTrace;
							if (stdLog != null)
							{
								stdLog.WriteError("Log", message);
							}
						}
					}
					catch (Exception ex2)
					{
						// After completion, the exception from Take is the normal way the loop
						// ends, so it is not reported.
						if (!queue.IsCompleted)
						{
							string message = "Exception:Accessing Log Queue" + Environment.NewLine + ex2.Message + Environment.NewLine + ex2.StackTrace;
							if (stdLog != null)
							{
								stdLog.WriteError("Log", message);
							}
						}
					}
				}
			})
			{
				// As a background thread it does not keep the process alive, and lines still
				// queued at exit may be lost.
				IsBackground = true
			}.Start();
			Log(BuildStage.VERBOSE, "Log", $"Log file created for {sensorName}");
		}

		private void Log(BuildStage logLevel, string tag, string msg)
		{
			// A line looks like "<timestamp> VERBOSE| Log| Log file created for S1" and ends with
			// a newline.
			string obj = $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff} {logLevel}| {tag}| {msg}{Environment.NewLine}";
			BlockingCollection<string> blockingCollection = logQueue;
			// Messages are dropped silently when there is no queue or after Dispose.
			if (blockingCollection != null && !blockingCollection.IsAddingCompleted)
			{
				blockingCollection.Add(obj);
			}
		}

		public void Error(string tag, string format, params object[] args)
		{
			string text = string.Format(format, args);
			Log(BuildStage.Initial, tag, text);
			if (stdLog != null)
			{
				stdLog.WriteError(tag, text);
			}
		}

		public void Error(string tag, Exception exception, string format, params object[] args)
		{
			string text = $"Exception:{string.Format(format, args)}{Environment.NewLine}{exception.Message}{Environment.NewLine}{exception.StackTrace}";
			Log(BuildStage.Initial, tag, text);
			if (stdLog != null)
			{
				stdLog.WriteError(tag, text);
			}
		}

		public void Info(string tag, string format, params object[] args)
		{
			string text = string.Format(format, args);
			Log(BuildStage.VERBOSE, tag, text);
			if (stdLog != null)
			{
				stdLog.WriteInfo(tag, text);
			}
		}

		public void Debug(string tag, string format, params object[] args)
		{
		}

		public void Warn(string tag, string format, params object[] args)
		{
			string text = string.Format(format, args);
			Log(BuildStage.Preview, tag, text);
			if (stdLog != null)
			{
				stdLog.WriteWarning(tag, text);
			}
		}

		public void Traffic(string protocol, byte[] data, int length, bool tx)
		{
			// Prefixes "Tx" when tx is true and "Rx" otherwise.
			string text = $"{(tx ? "Tx" : "Rx")} [{BytesToString(data, length)} ]";
			Log(BuildStage.Candidate, protocol, text);
			if (stdLog != null)
			{
				stdLog.WriteDebug(protocol, text);
			}
		}

		public bool Enabled()
		{
			if (logQueue == null)
			{
				// Without a file queue, logging counts as enabled only if stdLog exists.
				return stdLog != null;
			}
			return true;
		}
	}
}
