/*
 * Turns a Wi-Fi raw response, UTF-8 text of space-separated key:value tokens, into a typed
 * response. TryParse splits the text into KeyValueData and, unless NoFields is set, checks for a
 * key listed in Fields. It then passes the cleaned text to the subclass's Result, whose Get
 * helpers read that map. Missing keys read as "-9999", which the number and enum helpers then
 * convert.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Core.Extensions;
using Newtonsoft.Json;
using NLog;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    internal abstract class WifiResponseParserBase<T> : IResponseParser
        where T : IResponse
    {
        protected readonly Logger Logger = LogManager.GetCurrentClassLogger();

        protected IReadOnlyDictionary<string, string> KeyValueData;

        protected abstract T Result(string rawData);

        protected bool NoFields { get; set; }

        protected List<string> Fields { get; set; }

        public virtual bool TryParse(IRawResponse rawResponse, out IResponse result, ResponseContext context)
        {
            // Unlike the Bluetooth base, the context is not stored.
            result = null;
            var success = PrepareData(rawResponse, out var data);
            if (!success)
                return false;

            var haveFields = NoFields || KeyValueData.Keys.Any(k => Fields?.Contains(k) ?? false);
            if (!haveFields)
                return false;

            result = Result(data);
            Logger.Trace("parsed to {0}", JsonConvert.SerializeObject(result));
            return true;
        }

        internal bool PrepareData(IRawResponse rawResponse, out string dataString)
        {
            dataString = string.Empty;
            if (!(rawResponse is WifiRawResponse rawWifi))
                return false;

            var data = rawWifi.Data;

            dataString = data.ToUtf8String().RemoveWhiteChars();
            return PrepareKeyValueData(dataString);
        }

        protected bool PrepareKeyValueData(string data)
        {
            // Text without any colon is rejected as not being key:value data.
            if (!data.Contains(':'))
                return false;

            var values = data.RemoveWhiteChars().Split(" ".ToCharArray());
            var keyValueData = values.Select(keyValueData => keyValueData.Split(':'));

            var dictionary = new Dictionary<string, string>();
            foreach (var item in keyValueData)
            {
                var key = item[0];
                // Only the first two colon pieces count: token "b:2:3" gives key b with value 2,
                // and a token with no colon gets an empty value.
                var value = item.Length > 1 ? item[1] : string.Empty;

                // When a key repeats, the first occurrence wins.
                if (!dictionary.ContainsKey(key))
                    dictionary.Add(key, value);
            }

            KeyValueData = new ReadOnlyDictionary<string, string>(dictionary);
            return true;
        }

        protected string GetStringValue(string key)
        {
            if (!KeyValueData.TryGetValue(key, out var value))
                value = "-9999";

            return value;
        }

        protected TNumber GetNumberValue<TNumber>(string key)
            where TNumber : IConvertible
        {
            var value = GetStringValue(key);
            var converter = TypeDescriptor.GetConverter(typeof(TNumber));
            // Conversion uses the invariant culture, so "1.5" always reads as 1.5. A missing key
            // becomes -9999, and text the converter cannot read makes it throw.
            var number = (TNumber) converter.ConvertFromInvariantString(value);
            return number;
        }

        protected TEnum GetEnumValue<TEnum>(string key)
        {
            var value = GetStringValue(key);
            // Enum.Parse accepts a name or a number. A number with no matching member parses but
            // fails IsDefined, so "7" for an enum without 7 is logged and throws, as does a
            // missing key's "-9999".
            var result = (TEnum)Enum.Parse(typeof(TEnum), value);
            if (!Enum.IsDefined(typeof(TEnum), result))
            {
                var ex = new InvalidOperationException($"{value} is not an underlying value of the {typeof(TEnum).Name}.");
                Logger.Error(ex, ex.Message);
                throw ex;
            }

            return result;
        }

        protected List<string> PrepareFieldList(object instance)
        {
            // The returned values are the keys that TryParse matches against.
            var fields = instance.GetListOfFieldWithStringValue();
            return fields;
        }
    }
}
