/*
 * Wraps one log4net logger so library code can log by severity through static calls; each method
 * forwards to it, and the exception overloads hand the exception over so its details are logged
 * with the text.
 */
using System;
using log4net;

namespace VALNEVIK.KM.Lib.Core
{
	/// <summary>
	/// The library's log, written through log4net under the logger name "VALNEVIK".
	/// </summary>
	public static class ValnevikLog
	{
		private static readonly ILog _log = LogManager.GetLogger(typeof(ValnevikLog).Assembly, "VALNEVIK");

		public static void Debug(string message) { _log.Debug(message); }
		/// <summary>
		/// The exception's Message becomes the log text, so exc must not be null.
		/// </summary>
		public static void Debug(Exception exc) { _log.Debug(exc.Message, exc); }
		public static void Info(string message) { _log.Info(message); }
		public static void Warn(string message) { _log.Warn(message); }
		public static void Error(string message) { _log.Error(message); }
		public static void Error(Exception exc) { _log.Error(exc.Message, exc); }
		public static void Error(string message, Exception exc) { _log.Error(message, exc); }
	}
}
