/*
 * Queries a remote REST order service for land reference values (BRW) and property reference
 * values (IRW), and maps the JSON replies into result objects. A BorisNRW instance is fixed at
 * construction to one lookup kind (address, coordinates or parcel identifier) and one search
 * string, and both choose which URL builder forms each request. The Exist methods only check
 * whether data is available, while the Get methods download features, translate their codes into
 * readable text and narrow them to one year with fallbacks. BRWErgebnis holds one mapped land
 * value, and PointD carries the coordinates returned for parcel lookups.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.Json;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using IXRITRA.Funktionen.Boris.IRW;

namespace IXRITRA.Funktionen.Boris
{


	public class BorisNRW
	{



		/// <summary>
		/// Chosen in the constructor and never changed; every URL dispatcher switches on it, so one
		/// instance always queries by the same kind of key.
		/// </summary>
		eArtDesAbrufes _artDesAbrufes;


		/// <summary>
		/// Each pair holds an exists and a get endpoint for one lookup kind; "%Service%" is
		/// replaced by the upper-cased service name, e.g. "BRW" or "IRW", and a GeoJSON query is
		/// appended after "data=".
		/// </summary>
		private readonly string urlExistByLocation = "https://www.gis-rest.nrw.de/borisplus/orderService/exists%Service%byLocation.json?data=";
		private readonly string urlGetByLocation = "https://www.gis-rest.nrw.de/borisplus/orderService/get%Service%byLocation.json?data=";


		private readonly string urlExistsByCoords = "https://www.gis-rest.nrw.de/grs/rest/borisplus/orderService/exists%Service%byCoords.json?data=";
		private readonly string urlGetByCoords = "https://www.gis-rest.nrw.de/grs/rest/borisplus/orderService/get%Service%byCoords.json?data=";


		private readonly string urlExistsByFlurstueck = "https://www.gis-rest.nrw.de/borisplus/orderService/exists%Service%byFlurstueck.json?data=";
		private readonly string urlGetByFlurstueck = "https://www.gis-rest.nrw.de/borisplus/orderService/get%Service%byFlurstueck.json?data=";

		/// <summary>
		/// Raw search text spliced directly into the query: an address, a parcel identifier, or for
		/// coordinates the comma-separated values that go inside the GeoJSON coordinates array.
		/// </summary>
		private string _Suchbegriff = "";

		/// <summary>
		/// Written into the crs name of the coordinate query, so it must match the system in which
		/// the coordinates of the search string are given.
		/// </summary>
		public string KoordinatenReferenzSystem { get; set; } = "EPSG:25832";

		private bool KoordinatenSystem = false;


		/// <summary>
		/// When true, the year filters in GetImmobilienrichtwerte and GetBodenRichtwerte first try
		/// the year after the requested one before falling back.
		/// </summary>
		public bool WertermittlungsModus { get; set; } = false;

		public BorisNRW(eArtDesAbrufes artDesAbrufes, string Suchbegriff)
		{
			_artDesAbrufes = artDesAbrufes;
			_Suchbegriff = Suchbegriff;
		}



		/// <summary>
		/// Picks the exists URL for the configured lookup kind; an enum value outside the three
		/// handled cases yields null.
		/// </summary>
		System.Uri GetExistUrl(string Service)
		{
			switch (_artDesAbrufes)
			{
				case eArtDesAbrufes.Koordinaten:
					return GetExistUrlKoordinate(Service);
				case eArtDesAbrufes.Adresse:
					return GetExistUrlAdresse(Service);
				case eArtDesAbrufes.Flurstueckskennzeichen:
					return GetExistUrlFlurstueckskennzeichen(Service);
			}

			return null;
		}

		System.Uri GetExistUrlFlurstueckskennzeichen(string Service)
		{


			// Unlike the coordinate builders, the JSON here is appended unencoded, so quotes and
			// braces go into the string as they are before Uri is constructed.
			if (!string.IsNullOrWhiteSpace(_Suchbegriff)) return new System.Uri(urlExistsByFlurstueck.Replace("%Service%", Service.ToUpper()) + "{\"type\":\"Feature\",\"properties\":{\"flurstueck\":\"" + _Suchbegriff + "\"}}");


			return null;
		}

		System.Uri GetExistUrlAdresse(string Service)
		{
			if (!string.IsNullOrWhiteSpace(_Suchbegriff)) return new System.Uri(urlExistByLocation.Replace("%Service%", Service.ToUpper()) + "{\"type\":\"Feature\",\"properties\":{\"adresse\":\"" + _Suchbegriff + "\"}}");

			return null;
		}

		System.Uri GetExistUrlKoordinate(string Service)
		{

			// The appended text is percent-encoded GeoJSON of a Point feature; with a search
			// string "a,b" the coordinates array becomes [a,b], and the crs name is set to
			// KoordinatenReferenzSystem.
			if (!string.IsNullOrWhiteSpace(_Suchbegriff)) return new System.Uri(urlExistsByCoords.Replace("%Service%", Service.ToUpper()) + "%7b%22type%22:%22Feature%22,%22geometry%22:%7b%22type%22:%22Point%22,%22coordinates%22:%5b" + _Suchbegriff + "%5d%7d,%22crs%22:%7b%22type%22:%22name%22,%22properties%22:%7b%22name%22:%22" + KoordinatenReferenzSystem + "%22%7d%7d%7d");

			return null;
		}

		System.Uri GetDataUrlKoordinate(string Service)
		{
			if (!string.IsNullOrWhiteSpace(_Suchbegriff)) return new System.Uri(urlGetByCoords.Replace("%Service%", Service.ToUpper()) + "%7b%22type%22:%22Feature%22,%22geometry%22:%7b%22type%22:%22Point%22,%22coordinates%22:%5b" + _Suchbegriff + "%5d%7d,%22crs%22:%7b%22type%22:%22name%22,%22properties%22:%7b%22name%22:%22" + KoordinatenReferenzSystem + "%22%7d%7d%7d");

			return null;
		}

		System.Uri GetDataUrlLocation(string Service)
		{
			if (!string.IsNullOrWhiteSpace(_Suchbegriff)) return new System.Uri(urlGetByLocation.Replace("%Service%", Service.ToUpper()) + "{\"type\":\"Feature\",\"properties\":{\"adresse\":\"" + _Suchbegriff + "\"}}");

			return null;
		}

		System.Uri GetDataUrlFlurstueckskennzeichen(string Service)
		{
			if (!string.IsNullOrWhiteSpace(_Suchbegriff)) return new System.Uri(urlGetByFlurstueck.Replace("%Service%", Service.ToUpper()) + "{\"type\":\"Feature\",\"properties\":{\"flurstueck\":\"" + _Suchbegriff + "\"}}");
			return null;
		}


		/// <summary>
		/// GetBRWDataUrl and GetIRWDataUrl differ only in the service name passed on; both return
		/// null for an unhandled lookup kind or an empty search string.
		/// </summary>
		System.Uri GetBRWDataUrl()
		{
			switch (_artDesAbrufes)
			{
				case eArtDesAbrufes.Adresse:
					return GetDataUrlLocation("BRW");

				case eArtDesAbrufes.Koordinaten:
					return GetDataUrlKoordinate("BRW");
				case eArtDesAbrufes.Flurstueckskennzeichen:
					return GetDataUrlFlurstueckskennzeichen("BRW");

			}

			return null;
		}

		System.Uri GetIRWDataUrl()
		{
			switch (_artDesAbrufes)
			{
				case eArtDesAbrufes.Adresse:
					return GetDataUrlLocation("IRW");

				case eArtDesAbrufes.Koordinaten:
					return GetDataUrlKoordinate("IRW");
				case eArtDesAbrufes.Flurstueckskennzeichen:
					return GetDataUrlFlurstueckskennzeichen("IRW");

			}
			return null;
		}





		/// <summary>
		/// Downloads IRW features and returns their properties for one year, sorted by imrw
		/// descending. The year is matched by the stag string ending in ".year". With Jahr 2023 and
		/// WertermittlungsModus set, the filter tries ".2024", then ".2023", then ".2022", stopping
		/// at the first that matches anything; without the mode it starts at ".2023". No exception
		/// is caught here, so download or parse errors reach the caller.
		/// </summary>
		public async Task<List<IRW.Properties>> GetImmobilienrichtwerte(int Jahr)
		{

			List<IRW.Properties> lstData = new List<Properties>();
			List<IRW.Properties> lstIrw = new List<Properties>();
			using (GsWebClient c = new GsWebClient())
			{


				Uri Url = GetIRWDataUrl();

				string JsonErg = await c.DownloadStringTaskAsync(Url);

				// Uses System.Text.Json with the IRW model types, whereas the BRW path below reads
				// the reply through Newtonsoft tokens.
				IRW.IrwErgebnis myDeserializedClass = System.Text.Json.JsonSerializer.Deserialize<IRW.IrwErgebnis>(JsonErg);

				lstData.AddRange(myDeserializedClass.features.Select(x => x.properties).ToList());

				if (WertermittlungsModus)
				{
					int AbfrageJahr = Jahr + 1;
					lstIrw = lstData.Where(x => x.stag.EndsWith($".{AbfrageJahr}")).OrderByDescending(x => x.imrw).ToList();
				}
				// Each fallback runs only if every earlier filter found nothing, so the result
				// always comes from a single year.
				if (!(lstIrw.Any()))
					lstIrw = lstData.Where(x => x.stag.EndsWith($".{Jahr}")).OrderByDescending(x => x.imrw).ToList();
				if (!lstIrw.Any()) lstIrw = lstData.Where(x => x.stag.EndsWith($".{(Jahr - 1)}")).OrderByDescending(x => x.imrw).ToList();

			}
			return lstIrw;
		}



		/// <summary>
		/// Passing -1 skips the year filter, so every feature is returned, newest year first.
		/// </summary>
		public async Task<List<BRWErgebnis>> GetBodenRichtwerte()
		{
			return await GetBodenRichtwerte(-1);
		}

		/// <summary>
		/// Downloads BRW features and maps each into a BRWErgebnis. Returns null when the body is
		/// empty or whitespace, and an empty list when any exception occurs, including a failed
		/// download or a stag value that cannot be converted to DateTime. For Jahr &gt; 0 only one
		/// year is kept, using the same fallback order as GetImmobilienrichtwerte but comparing
		/// Stand.Year.
		/// </summary>
		public async Task<List<BRWErgebnis>> GetBodenRichtwerte(int Jahr)
		{
			List<BRWErgebnis> lst = new List<BRWErgebnis>();

			try
			{
				List<BRWErgebnis> lstData = new List<BRWErgebnis>();

				using (GsWebClient c = new GsWebClient())
				{





					Uri Url = GetBRWDataUrl();

					string JsonErg = await c.DownloadStringTaskAsync(Url);
					if (!String.IsNullOrWhiteSpace(JsonErg))
					{

						var data = JsonConvert.DeserializeObject(JsonErg) as JToken;
						var features = data.SelectToken("features");

						foreach (var f in features)
						{
							var p = f.SelectToken("properties");

							var t = Convert.ToString(p.SelectToken("brw"));
							decimal brwToken = 0;
							// The TryParse result is ignored: a missing or unparseable brw leaves
							// the value at 0, and parsing follows the current culture.
							decimal.TryParse(t, out brwToken);


							BRWErgebnis itm = new BRWErgebnis();
							itm.Adresse = Convert.ToString(p.SelectToken("geocoding.text"));
							itm.Bodenrichtwert = brwToken;
							itm.Stand = (DateTime)p.SelectToken("stag");
							var E = Convert.ToString(p.SelectToken("entw"));

							// Codes without a case leave Entwicklungszustand at its default empty
							// string.
							switch (E)
							{
								case "B":
									itm.Entwicklungszustand = "Baureifes Land";
									break;
								case "R":
									itm.Entwicklungszustand = "Rohbauland";
									break;
								case "E":
									itm.Entwicklungszustand = "Bauerwartungsland";
									break;
								case "LF":
									itm.Entwicklungszustand = "Fläche der Land- und Forstwirtschaft";
									break;
								case "SF":
									itm.Entwicklungszustand = "Sonstige Fläche";
									break;
							}



							var n = Convert.ToString(p.SelectToken("nuta"));
							// Known use codes are replaced by their German label; any other code,
							// including an empty one, is copied through unchanged by the default
							// branch.
							switch (n)
							{
								case "W":
									itm.Nutzungsart = "Wohnbaufläche";
									break;
								case "WS":
									itm.Nutzungsart = "Kleinsiedlungsgebiete";
									break;
								case "WR":
									itm.Nutzungsart = "reine Wohngebiete";
									break;
								case "WA":
									itm.Nutzungsart = "allgemeine Wohngebiete";
									break;
								case "WB":
									itm.Nutzungsart = "besondere Wohngebiete";
									break;
								case "M":
									itm.Nutzungsart = "gemischte Bauflächen";
									break;
								case "MK":
									itm.Nutzungsart = "Kerngebiete";
									break;
								case "MD":
									itm.Nutzungsart = "Dorfgebiete";
									break;
								case "MI":
									itm.Nutzungsart = "Mischgebiet";
									break;
								case "G":
									itm.Nutzungsart = "gewerbliche Bauflächen";
									break;
								case "GE":
									itm.Nutzungsart = "Gewerbegebiete";
									break;
								case "GI":
									itm.Nutzungsart = "Industriegebiete";
									break;
								case "S":
									itm.Nutzungsart = "Sonderbauflächen";
									break;
								case "SE":
									itm.Nutzungsart = "Sondergebiet für Erholung";
									break;
								case "SO":
									itm.Nutzungsart = "sonstige Sondergebiete";
									break;
								case "GB":
									itm.Nutzungsart = " Baufläche für Gemeinbedarf";
									break;
								case "LW":
									itm.Nutzungsart = "landwirtschaftliche Fläche";
									break;
								case "A":
									itm.Nutzungsart = "Acker";
									break;
								case "GR":
									itm.Nutzungsart = "Grünland";
									break;
								case "EGA":
									itm.Nutzungsart = "Erwerbsgartenanbaufläche";
									break;
								case "SK":
									itm.Nutzungsart = "Anbaufläche für Sonderkulturen";
									break;
								case "WG":
									itm.Nutzungsart = "Weingarten";
									break;
								case "KUP":
									itm.Nutzungsart = "Kurzumtriebsplantagen/Agroforst";
									break;
								case "UN":
									itm.Nutzungsart = "Unland, Geringstland, Bergweide, Moor";
									break;
								case "F":
									itm.Nutzungsart = "forstwirtschaftliche Fläche";
									break;
								case "PG":
									itm.Nutzungsart = "private Grünfläche";
									break;
								case "KGA":
									itm.Nutzungsart = "Kleingartenfläche";
									break;
								case "FGA":
									itm.Nutzungsart = "Freizeitgartenfläche";
									break;
								case "CA":
									itm.Nutzungsart = "Campingplatz";
									break;
								case "SPO":
									itm.Nutzungsart = "Sportfläche (u.a. Golfplatz)";
									break;
								case "SG":
									itm.Nutzungsart = "sonstige private Fläche";
									break;
								case "FH":
									itm.Nutzungsart = "Friedhof";
									break;
								case "WF":
									itm.Nutzungsart = "Wasserfläche";
									break;
								case "FP":
									itm.Nutzungsart = "Flughäfen, Flugplätze usw.";
									break;
								case "PP":
									itm.Nutzungsart = "private Parkplätze, Stellplatzfläche";
									break;
								case "LG":
									itm.Nutzungsart = "Lagerfläche";
									break;
								case "AB":
									itm.Nutzungsart = "Abbauland";
									break;
								case "GF":
									itm.Nutzungsart = "Gemeinbedarfsfläche (kein Bauland)";
									break;
								case "SN":
									itm.Nutzungsart = "Sondernutzungsfläche";
									break;
								default:
									itm.Nutzungsart = Convert.ToString(p.SelectToken("nuta"));
									break;
							}
							itm.Geschosszahl = Convert.ToString(p.SelectToken("gez"));

							var en = Convert.ToString(p.SelectToken("ergnuta"));


							// Unknown supplementary codes give an empty string, which
							// ZusammengesetzteBezeichnung then leaves out.
							switch (en)
							{
								case "ASB":
									itm.Nutzungsart2 = "Außenbereich";
									break;
								case "ed":
									itm.Nutzungsart2 = "Einzel-/Doppelhäuser";
									break;
								case "eh":
									itm.Nutzungsart2 = "freist. Ein-/Zweifamilienhaus";
									break;
								case "dh":
									itm.Nutzungsart2 = "Doppelhaushälfte";
									break;
								case "rh":
									itm.Nutzungsart2 = "Reihenhaus";
									break;
								case "rm":
									itm.Nutzungsart2 = "Reihenmittelhaus";
									break;
								case "re":
									itm.Nutzungsart2 = "Reihenendhaus";
									break;
								default:
									itm.Nutzungsart2 = "";
									break;
							}

							decimal tmpitm;
							// GFZ and GRZ are assigned only on a successful parse, so absent
							// values keep the -1 default set in BRWErgebnis.
							if (decimal.TryParse(Convert.ToString(p.SelectToken("gfz")), out tmpitm)) itm.GFZ = tmpitm;
							if (decimal.TryParse(Convert.ToString(p.SelectToken("grz")), out tmpitm)) itm.GRZ = tmpitm;

							lstData.Add(itm);

						}


						// Example with Jahr 2023 and the mode off: keep Stand.Year 2023, or if
						// none match keep 2022, each sorted by Bodenrichtwert descending.
						if (Jahr > 0)
						{

							List<BRWErgebnis> BRW = new List<BRWErgebnis>();
							if (WertermittlungsModus)
							{
								int AbfrageJahr = Jahr + 1;
								BRW = lstData.Where(x => x.Stand.Year == AbfrageJahr).OrderByDescending(x => x.Bodenrichtwert).ToList();
							}
							if (!(BRW.Any()))
								BRW = lstData.Where(x => x.Stand.Year == Jahr).OrderByDescending(x => x.Bodenrichtwert).ToList();
							if (!BRW.Any()) BRW = lstData.Where(x => x.Stand.Year == Jahr - 1).OrderByDescending(x => x.Bodenrichtwert).ToList();

							lst.AddRange(BRW);
						}
						else
						{

							// Without a year all items are kept, ordered by year descending and,
							// within a year, by Bodenrichtwert descending.
							lst.AddRange(lstData.OrderByDescending(x => x.Stand.Year).ThenByDescending(x => x.Bodenrichtwert).ToList());

						}
					}
					else return null;

				}
			}
			catch (Exception)
			{
				return new List<BRWErgebnis>();

			}
			return lst;

		}




		/// <summary>
		/// Asks the exists endpoint whether BRW data is available for the search key. exists is
		/// true only when properties.exists is present and true; a missing flag or an empty body
		/// gives false. Any exception returns a freshly constructed ExistAntwort instead.
		/// </summary>
		public async Task<ExistAntwort> ExistBRW()
		{
			try
			{ 
			ExistAntwort Rückgabe = new ExistAntwort();
			using (GsWebClient c = new GsWebClient())
			{

				Uri Url = GetExistUrl("BRW");

				string erg = await c.DownloadStringTaskAsync(Url);


				if (!String.IsNullOrWhiteSpace(erg))
				{

					JToken data = JsonConvert.DeserializeObject(erg) as JToken;
					var exists = data.SelectToken("properties.exists");

					if (exists != null)
					{

						if (exists.Value<bool>())
						{
							Rückgabe.exists = true;
									// Only parcel lookups read the geocoding block; a missing
									// geocoding field makes Value fail, and the catch below then
									// returns a fresh ExistAntwort.
									if (_artDesAbrufes == eArtDesAbrufes.Flurstueckskennzeichen) {
										Rückgabe.kennzeichen = data.SelectToken("geocoding.kennzeichen").Value<string>();
										Rückgabe.gemarkung = data.SelectToken("geocoding.gemarkung").Value<string>();
										Rückgabe.gemarkungsnummer = data.SelectToken("geocoding.gemarkungsnummer").Value<int>();
										Rückgabe.flur = data.SelectToken("geocoding.flur").Value<int>();
										Rückgabe.nenner = data.SelectToken("geocoding.nenner").Value<int>();
										Rückgabe.zaehler = data.SelectToken("geocoding.zaehler").Value<int>();
										// coordinates[1] becomes X, and 32000000 is added to
										// coordinates[0] to give Y.
										Rückgabe.coordinates = new PointD(data.SelectToken("geocoding.geometry.coordinates")[1].Value<decimal>(),32000000+ data.SelectToken("geocoding.geometry.coordinates")[0].Value<decimal>());
							} }
						else
							{
								Rückgabe.exists = false;
							}

					}
					else
					{
						Rückgabe.exists = false;
					}

				}
				else
				{
					Rückgabe.exists = false;
				}


			}

			return Rückgabe;
			}
			catch (Exception)
			{
				return new ExistAntwort();

			}
		}

		/// <summary>
		/// Same flow as ExistBRW, but queries the IRW exists endpoint.
		/// </summary>
		public async Task<ExistAntwort> ExistIRW()
		{
			try {
			ExistAntwort Rückgabe = new ExistAntwort();
			using (GsWebClient c = new GsWebClient())
			{

				Uri Url = GetExistUrl("IRW");

				string erg = await c.DownloadStringTaskAsync(Url);


				if (!String.IsNullOrWhiteSpace(erg))
				{

					JToken data = JsonConvert.DeserializeObject(erg) as JToken;
					var exists = data.SelectToken("properties.exists");

					if (exists != null)
					{

						if (exists.Value<bool>())
						{
							Rückgabe.exists = true;
									if (_artDesAbrufes == eArtDesAbrufes.Flurstueckskennzeichen) {
										Rückgabe.kennzeichen = data.SelectToken("geocoding.kennzeichen").Value<string>();
										Rückgabe.gemarkung = data.SelectToken("geocoding.gemarkung").Value<string>();
										Rückgabe.gemarkungsnummer = data.SelectToken("geocoding.gemarkungsnummer").Value<int>();
										Rückgabe.flur = data.SelectToken("geocoding.flur").Value<int>();
										Rückgabe.nenner = data.SelectToken("geocoding.nenner").Value<int>();
										Rückgabe.zaehler = data.SelectToken("geocoding.zaehler").Value<int>();
										Rückgabe.coordinates = new PointD(data.SelectToken("geocoding.geometry.coordinates")[1].Value<decimal>(),32000000 + data.SelectToken("geocoding.geometry.coordinates")[0].Value<decimal>());
									}
						}
						else
							{
								Rückgabe.exists = false;
							}

					}
					else
					{
						Rückgabe.exists = false;
					}

				}
				else
				{
					Rückgabe.exists = false;
				}


			}
			return Rückgabe;  
			}
			catch (Exception)
			{
				return new ExistAntwort();

			}
		}
	}


	/// <summary>
	/// One mapped land reference value, filled by GetBodenRichtwerte. Strings default to empty and
	/// GFZ and GRZ to -1, so unset fields can be told apart.
	/// </summary>
	public class BRWErgebnis
	{
		private decimal _Bodenrichtwert;
		public decimal Bodenrichtwert
		{
			get => _Bodenrichtwert;
			set => _Bodenrichtwert = value;
		}

		private DateTime _Stand;
		public DateTime Stand
		{
			get => _Stand;
			set => _Stand = value;
		}

		public string Entwicklungszustand { get; set; } = "";

		public string Nutzungsart { get; set; } = "";

		public string Nutzungsart2 { get; set; } = "";

		public string Geschosszahl { get; set; } = "";

		/// <summary>
		/// Builds a label from the year and the non-empty descriptive fields. With Stand in 2023,
		/// Entwicklungszustand "Baureifes Land", Nutzungsart "Wohnbaufläche", Nutzungsart2 empty
		/// and Geschosszahl "3", the result is "2023  Baureifes Land, Wohnbaufläche 3"; the two
		/// spaces after the year come from the trailing space plus the leading space of the next
		/// part.
		/// </summary>
		public string ZusammengesetzteBezeichnung
		{
			get
			{
				string an = Stand.Year.ToString() + " ";
				if (!string.IsNullOrWhiteSpace(Entwicklungszustand))
				{
					an += " " + Entwicklungszustand;
					// The comma is added only when a Nutzungsart follows, so a label with just an
					// Entwicklungszustand does not end in a comma.
					if (!string.IsNullOrWhiteSpace(Nutzungsart)) an += ",";
				}
				if (!string.IsNullOrWhiteSpace(Nutzungsart))
				{
					an +=  " " + Nutzungsart;
				}
				if (!string.IsNullOrWhiteSpace(Nutzungsart2))
				{
					an +=  " " + Nutzungsart2;
				}
				if (!string.IsNullOrWhiteSpace(Geschosszahl))
				{
					an +=  " " + Geschosszahl;
				}
				return an;
			}
		}


		public decimal GFZ { get; set; } = -1;

		public decimal GRZ { get; set; } = -1;

		public string Adresse { get; set; } = "";


		public override string ToString()
		{
			// The "C" format renders the value as currency in the current culture.
			return ZusammengesetzteBezeichnung + " " + Bodenrichtwert.ToString("C");
		}
	}

	/// <summary>
	/// Decimal point used for parcel coordinates in ExistAntwort, with X and Y filled as described
	/// in ExistBRW.
	/// </summary>
	public class PointD
	{
		public decimal X;
		public decimal Y;

		public PointD(decimal X, decimal Y)
		{
			this.X = X;
			this.Y = Y;
		}
	}
}
