/*
 * Turns a Bluetooth raw response, which is a map from key to raw bytes, into a typed response.
 * TryParse checks the input type and, unless NoFields is set, checks that some key appears in the
 * subclass's Fields. It then keeps the map and hands a joined text form to the subclass's Result.
 * Result reads single keys through the Get helpers, which use the map TryParse stored, so they
 * work only during or after a successful TryParse. Missing keys give fixed defaults such as -1,
 * false, "-9999" or -9999 instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Core.Extensions;
using Newtonsoft.Json;
using NLog;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth
{
    internal abstract class BluetoothResponseParserBase<T> : IResponseParser where T : IResponse
    {
        private IReadOnlyDictionary<string, byte[]> _keyByteData;
        internal ResponseContext Context;

        protected readonly Logger Logger = LogManager.GetCurrentClassLogger();

        protected abstract T Result(string rawData);

        protected List<string> Fields { get; set; }

        public bool NoFields { get; protected set; }

        public virtual bool TryParse(IRawResponse rawResponse, out IResponse result, ResponseContext context)
        {
            // Context is stored before any check, so it is replaced even when parsing fails;
            // subclasses read it inside Result.
            Context = context;
            result = null;
            var success = PrepareData(rawResponse, out var raw);
            if (!success)
                return false;

            // Example: Fields {"TH_X"} with keys {"A","TH_X"} passes, while keys {"A"} fails. A
            // null Fields list matches nothing.
            var haveFields = NoFields || raw.KeyByteData.Keys.Any(k => Fields?.Contains(k) ?? false);
            if (!haveFields)
                return false;

            // Must be set before Result runs, because every Get helper reads this map.
            _keyByteData = raw.KeyByteData;
            // Each value is decoded as ASCII, the pieces are joined with ':' in the map's
            // enumeration order, and RemoveWhiteChars is applied; keys are not included.
            var data = string.Join(':'.ToString(), _keyByteData.Select(d => Encoding.ASCII.GetString(d.Value))).RemoveWhiteChars();

            result = Result(data);
            Logger.Trace("parsed to {0}", JsonConvert.SerializeObject(result));
            return true;
        }

        internal bool PrepareData(IRawResponse rawResponse, out BluetoothRawResponse raw)
        {
            raw = rawResponse as BluetoothRawResponse;

            // Fails both when the response is not Bluetooth and when its map is null.
            var success = raw?.KeyByteData != null;
            if (success)
                return true;

            return false;
        }

        protected byte[] GetBytes(string key)
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return new byte[0];

            return value;
        }

        protected float GetFloatValue(string key)
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return float.Parse("-9999");

            var number = GetFloatValue(value);
            return number;
        }

        protected float GetFloatValue(byte[] value)
        {
            // An empty or all-zero array gives -9999 instead of 0.0; otherwise BitConverter reads
            // the first four bytes in the machine's byte order.
            var number = value.Any(v => v > 0) ? BitConverter.ToSingle(value, 0) : Convert.ToSingle("-9999");
            return number;
        }

        protected short GetShortValue(string key)
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return -1;

            var number = GetShortValue(value);
            return number;
        }

        protected short GetShortValue(byte[] value)
        {
            // Same rule as the float overload: no non-zero byte means -9999, while a missing key
            // in the string overload means -1.
            var number = value.Any(v => v > 0) ? BitConverter.ToInt16(value, 0) : Convert.ToInt16("-9999");
            return number;
        }

        protected int GetIntValue(string key)
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return -1;

            var number = BitConverter.ToInt32(value, 0);
            return number;
        }

        protected bool GetBoolValue(string key)
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return false;

            // Only the exact four-byte integer 1 counts as true; any other value, or a missing
            // key, is false.
            var number = BitConverter.ToInt32(value, 0);
            return number == 1;
        }

        protected string GetStringValue(string key)
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return "-9999";

            var number = Encoding.ASCII.GetString(value);
            return number;
        }

        protected TEnum GetEnumValue<TEnum>(string key)
            where TEnum : struct
        {
            if (!_keyByteData.TryGetValue(key, out var value))
                return default(TEnum);

            // Reads two bytes as Int16 and unboxes them to TEnum, which succeeds only when TEnum's
            // underlying type is Int16.
            var number = (TEnum) (object) BitConverter.ToInt16(value, 0);
            return number;
        }

        protected bool ContainsValue(string key)
        {
            return _keyByteData.ContainsKey(key);
        }

        protected List<string> PrepareFieldList(object instance)
        {
            // Collects the values of the instance's public fields; each must hold a string or
            // null, or the cast throws.
            var fields = instance.GetType().GetFields().Select(p => (string) p.GetValue(instance)).ToList();
            return fields;
        }
    }
}
