namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.ComponentModel;
	using System.Data;
	using System.Data.Common;

	/// <summary>
	/// Reads the grid's rows from a database: it opens a connection of the ADO.NET provider named
	/// by ProviderName, runs CommandText and hands out one record at a time as an array of its
	/// values, with a Mapping of the column names.
	/// </summary>
	public class DataConnector : IDisposable
	{
		private string m_providerName = "";
		private string m_connectionString = "";
		private string m_commandText = "";
		private bool m_isDesignTime;
		private IDbConnection m_connection;
		private IDataReader m_reader;
		private Mapping m_mapping;
		private object[] m_current;

		/// <summary>
		/// Invariant name of the ADO.NET provider, e.g. "System.Data.SqlClient".
		/// </summary>
		[DefaultValue("")]
		public string ProviderName
		{
			get { return m_providerName; }
			set { m_providerName = value ?? ""; }
		}

		[DefaultValue("")]
		public string ConnectionString
		{
			get { return m_connectionString; }
			set { m_connectionString = value ?? ""; }
		}

		/// <summary>
		/// The query whose records become the grid's rows.
		/// </summary>
		[DefaultValue("")]
		public string CommandText
		{
			get { return m_commandText; }
			set { m_commandText = value ?? ""; }
		}

		/// <summary>
		/// Set while the grid is in a designer; nothing is read then.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool IsDesignTime
		{
			get { return m_isDesignTime; }
			set { m_isDesignTime = value; }
		}

		[Browsable(false)]
		public bool IsOpen
		{
			get { return m_reader != null; }
		}

		/// <summary>
		/// The column names of the open query.
		/// </summary>
		[Browsable(false)]
		public Mapping Mapping
		{
			get { return m_mapping; }
		}

		/// <summary>
		/// The values of the record MoveNext reached.
		/// </summary>
		[Browsable(false)]
		public object Current
		{
			get { return m_current; }
		}

		/// <summary>
		/// Runs the query. Returns false, reading nothing, when no provider, connection or query
		/// is set or the grid is in a designer.
		/// </summary>
		public bool Open()
		{
			Close();
			if (m_isDesignTime || m_providerName.Length == 0 || m_connectionString.Length == 0 || m_commandText.Length == 0)
				return false;
			DbProviderFactory factory = DbProviderFactories.GetFactory(m_providerName);
			m_connection = factory.CreateConnection();
			m_connection.ConnectionString = m_connectionString;
			m_connection.Open();
			using (IDbCommand command = m_connection.CreateCommand())
			{
				command.CommandText = m_commandText;
				m_reader = command.ExecuteReader();
			}
			string[] names = new string[m_reader.FieldCount];
			for (int i = 0; i < names.Length; i++)
				names[i] = m_reader.GetName(i);
			m_mapping = new Mapping(names);
			return true;
		}

		/// <summary>
		/// Moves to the next record; false at the end.
		/// </summary>
		public bool MoveNext()
		{
			if (m_reader == null || !m_reader.Read())
			{
				m_current = null;
				return false;
			}
			m_current = new object[m_reader.FieldCount];
			m_reader.GetValues(m_current);
			return true;
		}

		public void Close()
		{
			if (m_reader != null)
			{
				m_reader.Dispose();
				m_reader = null;
			}
			if (m_connection != null)
			{
				m_connection.Dispose();
				m_connection = null;
			}
			m_current = null;
		}

		public void Dispose()
		{
			Close();
		}
	}
}
