/*
 * A key-value store kept in one LiteDB collection, with values saved as JSON text. An optional
 * shared name followed by a dot is put in front of every key, so that several instances can use
 * the same collection. All instances share one static lock, and each async method runs its
 * synchronous counterpart on the thread pool.
 */
using LiteDB;
using System;
using System.Text.Json;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.Datenbank.SchluesselWertSpeicher
{
	public class Speicher
	{
		public string sharedName { get; private set; }
		public GsLiteDatabase db { get; private set; }
		ILiteCollection<SchlüsselWert> Tabelle { get; set; }

		static readonly object locker = new object();

		public Speicher(GsLiteDatabase db, string sharedName)
		{
			// A blank or null name leaves sharedName null, and keys are then used unchanged; with
			// "app", key "farbe" becomes "app.farbe".
			if (!string.IsNullOrWhiteSpace(sharedName)) this.sharedName = sharedName + ".";
			this.db = db;
			this.Tabelle = db.GetCollection<SchlüsselWert>();
		}

		/// <summary>
		/// Returns true when it inserts a new key or changes a stored value, and false when the new
		/// JSON text equals the stored text.
		/// </summary>
		public bool Set<T>(string Key, T value)
		{
			lock (locker)
			{
				Key = sharedName + Key;
				SchlüsselWert pair = Tabelle.FindOne(x => x.Id == Key);

				if (pair != null)
				{
					string s = JsonSerializer.Serialize(value);
					if (s != pair.Value)
					{
						pair.Value = s;
						Tabelle.Update(pair);
						return true;
					}
				}
				else
				{
					string s = JsonSerializer.Serialize(value);
					Tabelle.Insert(new SchlüsselWert(Key, s));
					return true;
				}

				return false;
			}
		}


		public async Task<bool> SetAsync<T>(string Key, T value)
		{
			return await Task.Run(() =>
			{
				return Set(Key, value);
			});
		}

		public bool Exists(string Key)
		{
			lock (locker)
			{
				Key = sharedName + Key;
				SchlüsselWert pair = Tabelle.FindOne(x => x.Id == Key);

				if (pair == null) return false;
				return true;
			}
		}

		public async Task<bool> ExistsAsync(string Key)
		{
			return await Task.Run(() =>
			{
				return Exists(Key);
			});
		}

		public T Get<T>(string Key, T defaultValue)
		{
			lock (locker)
			{
				Key = sharedName + Key;
				SchlüsselWert pair = Tabelle.FindOne(x => x.Id == Key);

				if (pair == null) return defaultValue;

				// A stored value is always deserialized; defaultValue is used only when the key is
				// absent.
				return (T)JsonSerializer.Deserialize(pair.Value, typeof(T));
			}
		}

		public async Task<T> GetAsync<T>(string Key, T defaultValue)
		{
			return await Task.Run(() =>
			{
				return Get<T>(Key, defaultValue);
			});
		}
	}

}
