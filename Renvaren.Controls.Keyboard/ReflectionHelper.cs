namespace Renvaren.Controls.Keyboard
{
	using System;
	using System.Reflection;

	/// <summary>
	/// Late-bound access that the designer classes use to reach the keyboard's types by name, so
	/// that they work with the instances the designer loaded. Short type names are taken from this
	/// namespace and this assembly.
	/// </summary>
	internal class ReflectionHelper
	{
		const string nSpace = "Renvaren.Controls.Keyboard.";
		const BindingFlags Flags = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic;

		internal static Type GetType(string name)
		{
			return typeof(ReflectionHelper).Assembly.GetType(nSpace + name);
		}

		/// <summary>
		/// True when the object is of the named type or derives from it.
		/// </summary>
		internal static bool IsType(object obj, string name)
		{
			if (obj == null)
				return false;
			for (Type t = obj.GetType(); t != null; t = t.BaseType)
			{
				if (t.FullName == nSpace + name)
					return true;
			}
			return false;
		}

		internal static object CreateInstance(string typeName, Type[] types, object[] parameters)
		{
			Type t = GetType(typeName);
			if (t == null)
				return null;
			ConstructorInfo ci = t.GetConstructor(Flags, null, types, null);
			return ci != null ? ci.Invoke(parameters) : null;
		}

		internal static object InvokeMethod(object obj, string methodName, Type[] types, object[] parameters)
		{
			if (obj == null)
				return null;
			MethodInfo mi = obj.GetType().GetMethod(methodName, Flags, null, types, null);
			return mi != null ? mi.Invoke(obj, parameters) : null;
		}

		/// <summary>
		/// Finds the method by the types of the given arguments.
		/// </summary>
		internal static object InvokeMethod(object obj, string methodName, object[] parameters)
		{
			Type[] types = new Type[parameters.Length];
			for (int i = 0; i < parameters.Length; i++)
				types[i] = parameters[i] != null ? parameters[i].GetType() : typeof(object);
			return InvokeMethod(obj, methodName, types, parameters);
		}

		internal static object GetPropertyValue(object obj, string propertyName)
		{
			if (obj == null)
				return null;
			PropertyInfo pi = obj.GetType().GetProperty(propertyName, Flags);
			return pi != null ? pi.GetValue(obj, null) : null;
		}

		internal static void SetPropertyValue(object obj, string propertyName, object value)
		{
			if (obj == null)
				return;
			PropertyInfo pi = obj.GetType().GetProperty(propertyName, Flags);
			if (pi != null && pi.CanWrite)
				pi.SetValue(obj, value, null);
		}
	}
}
