namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.Collections;
	using System.ComponentModel;

	/// <summary>
	/// The fields of a row's data by name: the property descriptors of a bound list's items, or,
	/// for rows read by the DataConnector, one descriptor per column of the record that reads the
	/// value at its position.
	/// </summary>
	public class Mapping
	{
		private readonly PropertyDescriptorCollection m_descriptors;
		private readonly string[] m_names;

		public Mapping(PropertyDescriptorCollection descriptors)
		{
			m_descriptors = descriptors;
			m_names = new string[descriptors.Count];
			for (int i = 0; i < descriptors.Count; i++)
				m_names[i] = descriptors[i].Name;
		}

		/// <summary>
		/// Fields read by position from records that are lists of values (object[]).
		/// </summary>
		public Mapping(string[] names)
		{
			m_names = names;
			PropertyDescriptor[] pds = new PropertyDescriptor[names.Length];
			for (int i = 0; i < names.Length; i++)
				pds[i] = new FieldDescriptor(names[i], i);
			m_descriptors = new PropertyDescriptorCollection(pds);
		}

		/// <summary>
		/// The field names, in field order.
		/// </summary>
		public string[] Names
		{
			get { return m_names; }
		}

		public int FieldCount
		{
			get { return m_names.Length; }
		}

		public PropertyDescriptorCollection GetPropertyDescriptors()
		{
			return m_descriptors;
		}

		/// <summary>
		/// Reads and writes one position of a list of values.
		/// </summary>
		private class FieldDescriptor : PropertyDescriptor
		{
			private readonly int m_index;

			public FieldDescriptor(string name, int index)
				: base(name, null)
			{
				m_index = index;
			}

			public override Type ComponentType { get { return typeof(IList); } }
			public override bool IsReadOnly { get { return false; } }
			public override Type PropertyType { get { return typeof(object); } }
			public override bool CanResetValue(object component) { return false; }
			public override void ResetValue(object component) { }
			public override bool ShouldSerializeValue(object component) { return false; }

			public override object GetValue(object component)
			{
				IList list = component as IList;
				return list != null && m_index < list.Count ? list[m_index] : null;
			}

			public override void SetValue(object component, object value)
			{
				IList list = component as IList;
				if (list != null && m_index < list.Count)
					list[m_index] = value;
			}
		}
	}
}
