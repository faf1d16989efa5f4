/*
 * Keeps diagnostic settings as a string-keyed bag of untyped values. Callers store values with Set
 * and read them back with Get, which converts each one to the requested type. GetClass fills an
 * object's properties from every key that starts with a given prefix. ParseAndSet walks dotted
 * paths by reflection, creating missing intermediate objects on the way, and converts each leaf
 * value into the property's type.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterDiagnosticSettings : IConnectionParameterDiagnosticSettings
    {
        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.Diagnostic; }
        }

        readonly Dictionary<string, object> _SettingsDictionary = new Dictionary<string, object>();

        /// <summary>
        /// Setting an existing key overwrites its value instead of throwing.
        /// </summary>
        public void Set(string key, object value)
        {
            _SettingsDictionary[key] = value;
        }

        public bool Contains(string key)
        {
            return _SettingsDictionary.ContainsKey(key);
        }

        /// <summary>
        /// A missing key throws KeyNotFoundException. Conversion uses the invariant culture, so a
        /// stored string "1.5" becomes 1.5 as a double on any machine.
        /// </summary>
        public T Get<T>(string key)
        {
            return (T)Convert.ChangeType(_SettingsDictionary[key], typeof(T), CultureInfo.InvariantCulture);
        }

        public void GetClass<T>(T instance, string prefix)
        {
            if (instance == null)
                throw new ArgumentNullException("instance");

            // return if none of the properties can be found
            if (_SettingsDictionary.All(x => !x.Key.StartsWith(prefix))) return;

            // get all the relevant properties
            foreach (var item in _SettingsDictionary.Where(x => x.Key.StartsWith(prefix)))
            {
                // Exceptions for a single key are discarded and the remaining keys are still
                // applied. A key equal to the prefix makes Substring throw, and an unknown
                // property name throws too, so both are skipped this way.
                try
                {
                    // The extra character skipped is the separator after the prefix. With prefix
                    // "Radio", the key "Radio.Channel" gives "Channel".
                    var name = item.Key.Substring(prefix.Length + 1);
                    ParseAndSet(instance, name, item.Value);
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// Builds a fresh T with its parameterless constructor, fills it through the overload
        /// above, and returns it even when no key matched.
        /// </summary>
        public T GetClass<T>(string prefix) where T : class, new()
        {
            var target = new T();
            GetClass(target, prefix);
            return target;
        }

        /// <summary>
        /// Splits the path at its first dot. For "Serial.Port" it sets the Serial property first,
        /// then recurses with "Port" on that object, until a path without a dot names a leaf
        /// property.
        /// </summary>
        private void ParseAndSet<T>(T target, string propertyPath, object propertyValue)
        {
            var dotDotMatch = propertyPath.IndexOf('.');
            if (dotDotMatch != -1)
            {
                // body
                var propertyName = propertyPath.Substring(0, dotDotMatch);
                var propertyInfo = target.GetType().GetProperty(propertyName);

                // only support non-primitive, non-string complex object for recursive set
                if (!propertyInfo.PropertyType.IsClass) throw new InvalidOperationException("Only elements of class property types can be set.");

                // create on demand
                if (propertyInfo.GetValue(target) == null)
                {
                    var constructor = propertyInfo.PropertyType.GetConstructor(new Type[] { });
                    if (constructor == null) throw new InvalidOperationException("Only class properties with default/empty constructor can be set.");
                    propertyInfo.SetValue(target, constructor.Invoke(new object[] { }));
                }

                // closed constructed instance
                var method = GetType().GetMethod("ParseAndSet", BindingFlags.NonPublic | BindingFlags.Instance);
                var genericMethod = method.MakeGenericMethod(new[] { propertyInfo.PropertyType });
            
                var newTarget = propertyInfo.GetValue(target);

                // invoke on new target
                genericMethod.Invoke(this, new[] { newTarget, propertyPath.Substring(dotDotMatch + 1), propertyValue });
            }
            else
            {
                var propertyName = propertyPath;
                var propertyInfo = target.GetType().GetProperty(propertyName);

                // only support primitive types and strings
                if (!propertyInfo.PropertyType.IsPrimitive && propertyInfo.PropertyType !=typeof(string))
                    throw new InvalidOperationException("Only primitive types and strings can be set");

                propertyInfo.SetValue(target, Convert.ChangeType(propertyValue, propertyInfo.PropertyType, CultureInfo.InvariantCulture));
            }
        }
    }
}
