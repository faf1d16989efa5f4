/*
 * Reads a JSON command file once and turns its rows into typed command sets, an error-message
 * table and Bluetooth service definitions. Each row carries a name, a value, two parameters and a
 * protocol tag, and the protocol tag picks the method that uses the row. PrepareBluetooth and
 * PrepareWiFi fill a new instance of T by reflection, and each property must match exactly one row
 * of that protocol by case-insensitive name. PrepareBluetoothServices splits "bleuuid" rows into
 * services and characteristics, then links each characteristic to a service through the prefix of
 * its name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Core.Communication.Bluetooth;
using Alrinor.Sdk.Core.Extensions;
using Alrinor.Sdk.Core.Commands;
using NLog;
using Newtonsoft.Json;
using Alrinor.Sdk.Common.Internal;

namespace Alrinor.Sdk.Core.Parsers
{
    internal class CommandsFileParser
    {
        private const string WiFiProtocol = "wifi";
        private const string BluetoothProtocol = "ble";
        /// <summary>
        /// Protocol tag shared by service and characteristic rows; the suffix below is the only
        /// thing that tells the two kinds apart.
        /// </summary>
        private const string BluetoothServices = "bleuuid";
        private const string BluetoothServicesSuffix = "_SERVICE";
        private const string Error = "error";
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly CommandsJson _commandsJson;

        public CommandsFileParser(string jsonContent)
        {
            // Every Prepare method reads these same deserialized rows, so the JSON is parsed once
            // per parser instance.
            _commandsJson = JsonConvert.DeserializeObject<CommandsJson>(jsonContent);
        }

        public T PrepareBluetooth<T>()
        {
            Logger.Debug("PrepareBluetooth " + typeof(T).Name);
            var commands = PrepareCommands<T>(BluetoothProtocol);
            return commands;
        }

        public T PrepareWiFi<T>()
        {
            Logger.Debug("PrepareWiFi " + typeof(T).Name);
            var commands = PrepareCommands<T>(WiFiProtocol);
            return commands;
        }

        private string PrepareExceptionData(CommandJson row)
        {
            // Null parameters concatenate as empty text, e.g. Parameter1 "A", Parameter2 "B",
            // Value "Timeout" gives "(AB) Timeout".
            var bytesToCheck = "(" + row.Parameter1 + row.Parameter2 + ") " + row.Value;
            return bytesToCheck;
        }

        public Dictionary<string, string> PrepareErrors()
        {
            // Grouping is case-insensitive on the derived key, so rows whose keys differ only in
            // case collapse into one entry and the first such row wins; the resulting dictionary
            // uses the default case-sensitive comparer.
            var exceptionCollection = _commandsJson.Commands
                .Where(c => c.Protocol == Error)
                .GroupBy(g => g.Name.ToErrorKey(), StringComparer.OrdinalIgnoreCase)
                .ToDictionary(e => e.Key, g => PrepareExceptionData(g.First()));
            return exceptionCollection;
        }

        private T PrepareCommands<T>(string protocol)
        {
            // T needs a parameterless constructor, or CreateInstance throws.
            T commands = Activator.CreateInstance<T>();
            // GetRuntimeProperties also returns inherited and non-public properties, and each of
            // them must have a matching row.
            var properties = commands.GetType().GetRuntimeProperties();
            foreach (var property in properties)
            {
                // The protocol must match exactly while the name is compared case-insensitively,
                // e.g. property "GetBattery" matches a "ble" row named "getbattery".
                var commandList = _commandsJson.Commands
                    .Where(c => c.Protocol == protocol && string.Compare(c.Name, property.Name, StringComparison.OrdinalIgnoreCase) == 0)
                    .ToList();
                var moreThanOne = commandList.Count > 1;
                if (moreThanOne)
                {
                    var ex = new CommandJsonFileException("more than 1 command " + property.Name + "/" + protocol + " in command file");
                    Logger.Error(ex, ex.Message);
                    throw ex;
                }
                var hasAny = commandList.Any();
                if (!hasAny)
                {
                    var ex = new CommandJsonFileException("no command " + property.Name + " in command file");
                    Logger.Error(ex, ex.Message);
                    throw ex;
                }

                // The two checks above leave exactly one row, so Single cannot fail here.
                var command = commandList.Single();
                Logger.Trace("command {0} from {1}", property.Name, JsonConvert.SerializeObject(command));
                // SetValue throws unless the property can hold a Command.
                property.SetValue(commands, new Command(command.Name, command.Value, command.Parameter1, command.Parameter2));
            }

            return commands;
        }

        public IBluetoothServices PrepareBluetoothServices()
        {
            var services = PrepareBluetoothServicesInternal();
            // The service list is built once and passed to the characteristic step, so
            // characteristics refer to these same service instances.
            return new Core.Communication.Bluetooth.BluetoothServices(services, PrepareBluetoothCharacteristics(services));
        }

        private ICollection<BluetoothService> PrepareBluetoothServicesInternal()
        {
            Logger.Debug("PrepareBluetoothServices");
            var services = _commandsJson.Commands
                .Where(c => c.Protocol == BluetoothServices && c.Name.EndsWith(BluetoothServicesSuffix))
                .ToList();
            var hasAny = services.Any();
            if (!hasAny)
            {
                var ex = new InvalidOperationException("no bluetooth services in command file");
                Logger.Error(ex, ex.Message);
                throw ex;
            }

            var result = services.Select(json => new BluetoothService(json.Value.ToLowerInvariant(), json.Name)).ToList();
            return result;
        }

        private IEnumerable<BluetoothCharacteristic> PrepareBluetoothCharacteristics(IEnumerable<BluetoothService> services)
        {
            Logger.Debug("PrepareBluetoothCharacteristics");
            var characteristics = _commandsJson.Commands
                .Where(c => c.Protocol == BluetoothServices && !c.Name.EndsWith(BluetoothServicesSuffix))
                .ToList();
            var hasAny = characteristics.Any();
            if (!hasAny)
            {
                var ex = new InvalidOperationException("no bluetooth characteristics in command file");
                Logger.Error(ex, ex.Message);
                throw ex;
            }

            // Each characteristic's owning service is resolved from the first three characters of
            // its name.
            var result = characteristics.Select(json => new BluetoothCharacteristic(GetServiceUuid(services, json.Name), json.Value.ToLowerInvariant(), json.Name)).ToList();
            return result;
        }

        private static BluetoothService GetServiceUuid(IEnumerable<BluetoothService> services, string name)
        {
            // Names shorter than three characters make Substring throw; e.g. "BT_LEVEL" yields
            // "BT_" and maps to the BATTERY_SERVICE row, and First throws if that service row is
            // absent.
            var firstThreeChars = name.Substring(0, 3);
            switch (firstThreeChars)
            {
                case "DS_":
                case "IMU":
                    return services.First(s => s.Name == "DISTO_SERVICE");
                case "BT_":
                    return services.First(s => s.Name == "BATTERY_SERVICE");
                case "DI_":
                    return services.First(s => s.Name == "DEVICE_INFORMATION_SERVICE");
                case "TH_":
                    return services.First(s => s.Name == "THERMOMETER_SERVICE");
                default:
                    throw Logger.LogAndThrow<ArgumentOutOfRangeException>("Service not recognized for name " + name, nameof(GetServiceUuid));
            }
        }

        /// <summary>
        /// Expected JSON shape is an object with a "Commands" array of row objects.
        /// </summary>
        private class CommandsJson
        {
            public CommandJson[] Commands { get; set; }
        }

        private class CommandJson
        {
            public string Name { get; set; }
            public string Value { get; set; }
            public string Parameter1 { get; set; }
            public string Parameter2 { get; set; }
            public string Protocol { get; set; }
        }
    }
}
