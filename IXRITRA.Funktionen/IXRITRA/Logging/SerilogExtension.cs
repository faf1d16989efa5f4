using Serilog;
using Serilog.Core;
using Serilog.Events;
using Serilog.Exceptions;
using Serilog.Formatting;
using Serilog.Sinks.File;
using Serilog.Sinks.Udp.TextFormatters;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;

namespace IXRITRA.Logging
{
    /// <summary>
    /// Klasse für das Protokollieren von Ereignissen mithilfe von
    /// https://serilog.net/
    /// </summary>
    public static class SerilogExtension
    {

        /// <summary>
        /// globale statische Instanz des Serilog Loggers
        /// </summary>
        public static ILogger Logger { get; set; } = new LoggerConfiguration().CreateLogger();

        /// <summary>
        /// globale statische Instanz des Loglevel Schalters
        /// </summary>
        public static LoggingLevelSwitch LoglevelSwitch
        {
            // The constructor sets Information, but the initializer then lowers it to Verbose, so
            // every level passes unless the switch is changed at run time.
            get;
        } = new LoggingLevelSwitch(LogEventLevel.Information) { MinimumLevel = LogEventLevel.Verbose };

        /// <summary>
        /// Hilfsmethode für das logging von Exceptions
        /// </summary>

        public static void Error(this ILogger logger, Exception Ex) { logger.Error(Ex, string.Empty); }

        /// <summary>
        /// Gibt den Start einer Methode zu Debug-Zwecken aus.
        /// </summary>
        /// <param name="memberName">Name der Methode.</param>
        public static void TraceStart(this ILogger logger, [CallerMemberName] string memberName = "") { logger.Debug("Trace-Start {memberName}", memberName); }

        /// <summary>
        /// Gibt den Stopp einer Methode zu Debug-Zwecken aus. 
        /// </summary>
        /// <param name="memberName">Name der Methode.</param>
        public static void TraceStop(this ILogger logger, [CallerMemberName] string memberName = "") { logger.Debug("Trace-Stop {memberName}", memberName); }

        /// <summary>
        /// Erstellt einen untergeordneten Log-Kontext in dem alle Informationen in den Logging Ausgabekanälen im (Untergeordneten) Properties Kasten abgelegt werden.
        /// </summary>
        /// <param name="kontext">Klassenname</param>
        public static ILogger ForContext(this ILogger logger, string kontext) { return logger.ForContext("SourceContext", kontext, false); }


        /// <summary>
        /// Stoppuhr für das loggen von Laufzeiten von Funktionen
        ///  Nur im Debug Ausgeben, um produktive Anwendungen nicht zu bremsen
        /// </summary>
        static private Dictionary<string, Stopwatch> Stopuhren;

        /// <summary>
        /// Startet einen Stoppuhr um Laufzeiten von Programmen oder Funktion zu messen.
        /// </summary>
        /// <param name="uniqueName">Eindeutiger Name (wenn keiner angegeben wird, dann der Funktionsname)</param>
        public static void StoppUhrStarten(this ILogger logger, [CallerMemberName] string uniqueName = "")
        {

            // Timing only runs with a debugger attached; otherwise both stopwatch calls do nothing
            // and log nothing.
            if (Debugger.IsAttached == true)
            {
                // The dictionary is created on first use and is not guarded, so starting
                // stopwatches from several threads at once can corrupt it.
                if (Stopuhren == null) Stopuhren = new Dictionary<string, Stopwatch>();

                // Starting an existing name again restarts it from zero instead of throwing on a
                // duplicate key.
                if (Stopuhren.TryGetValue(uniqueName, out Stopwatch _Stopuhr))
                {
                    _Stopuhr.Restart();
                    logger.Information("||=====>> Re-Starte StoppUhr \"{0}\" {1} ==========", uniqueName, DateTime.Now);
                }
                else
                {
                    Stopuhren.Add(uniqueName, new Stopwatch());
                    Stopuhren[uniqueName].Start();
                    logger.Information("  =====>> Starte StoppUhr \"{0}\" {1} ==========", uniqueName, DateTime.Now);
                }
            }
        }

        /// <summary>
        /// Liest die StoppUhr mit dem Namen "uniqueName" aus
        /// Wenn kein Name angegeben wird, dann der Funktionsname
        /// </summary>
        /// <param name="uniqueName">StoppUhr Name</param>
        public static void StoppUhrStoppen(this ILogger logger, [CallerMemberName] string uniqueName = "")
        {
            // Without a debugger nothing was ever started, so stopping is skipped as well.
            if (Debugger.IsAttached == true)
            {
                if (Stopuhren == null || Stopuhren.Count == 0)
                {
                    logger.Debug("keine StoppUhr gestartet");
                }
                else if (Stopuhren.ContainsKey(uniqueName) == false)
                {
                    logger.Debug("StoppUhr {0} nicht gestartet", uniqueName);
                }
                else
                {
                    Stopuhren[uniqueName].Stop();

                    logger.Information("<<=====   Stoppe StoppUhr \"{0}\" - Verstrichen {1} ==========", uniqueName, Stopuhren[uniqueName].Elapsed);

                    // The entry is removed after logging, so the same name can be started again
                    // later as a new stopwatch.
                    Stopuhren.Remove(uniqueName);
                }

            }
        }


        /// <summary>
        /// Erzeugt einen Logger für die Ausgabe im Ordner "ZielOrdner" 
        /// mit den Namen "yyyy-MM-dd " + LoggerName + ".xml" im log4net-Format
        /// Logdateien sind auf 1 GiB begrenzt
        /// </summary>
        /// <param name="ZielOrdner">Zielordner für die Datei.</param>
        /// <param name="loggerName">Name des Logs.</param>
        /// <returns>IxritraLogger_Konfiguration</returns>
        public static LoggerConfiguration CreateIxritraLogger(string ZielOrdner, string loggerName)
        {

            // The date is fixed when the configuration is built and does not roll over at
            // midnight; for example folder "C:\Log" and name "App" give "C:\Log\2024-05-01
            // App.xml" for the day of creation.
            string Dateiname = Path.Combine(ZielOrdner, DateTime.Now.ToString("yyyy-MM-dd") + " " + loggerName + ".xml");

            ITextFormatter logFormat = new Log4netTextFormatter();

            // The level is tied to the shared LoglevelSwitch, so changing that switch affects
            // every logger made here.
            var LoggerKonfig = new LoggerConfiguration()
                .MinimumLevel.ControlledBy(LoglevelSwitch).Enrich.WithExceptionDetails()
                .Enrich.FromLogContext()
                .WriteTo.File(
                logFormat,
                Dateiname,
                fileSizeLimitBytes: 1073741824,
                shared: false
                );

            return LoggerKonfig;

        }

    }
}
