namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System.Collections.Generic;
    using System.Linq;

    internal static class ObjectExtensions
    {
        /// <summary>
        /// The values of the object's public string fields.
        /// </summary>
        internal static List<string> GetListOfFieldWithStringValue(this object instance)
        {
            return instance.GetType().GetFields()
                .Where(f => f.FieldType == typeof(string))
                .Select(f => (string)f.GetValue(instance))
                .ToList();
        }
    }
}
