/*
 * Resolves a type by short name inside the Renvaren.Controls.SmartGrid namespace and calls one of
 * its static methods, public or not, by reflection. Returns null when the type or method cannot be
 * found, otherwise the method's return value.
 */
namespace Renvaren.Controls.SmartGrid
{
    using System;
    using System.Reflection;

    class ReflectionHelper
    {
        const string nSpace = "Renvaren.Controls.SmartGrid.";

        internal static Type GetType(string name)
        {
            return Type.GetType(nSpace + name);
        }

        internal static object InvokeStaticMethod(string typeName, string methodName, object[] parameters)
        {
            Type t = GetType(typeName);
            if (t == null) return null;

            MethodInfo mi = t.GetMethod(methodName, BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
            if (mi != null) return mi.Invoke(null, parameters);
            else return null;
        }
    }
}
