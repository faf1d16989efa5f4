namespace DeviceMessages {
	/// <summary>
	/// Mutable value type; copies are independent, so changes to a copy do not reach the source.
	/// </summary>
	internal struct MeasurementData {
		public double Value01;
		public double Value02;
		public double Value03;
		public double Value04;
		public double Value05;
		public double Value06;
		public double Value07;
		public double Value08;
		public double Value09;
		public double Value10;
		public double Value11;
		public double Value12;
		public double Value13;
		public double Value14;
		public double Value15;
		public double Value16;
		public double Value17;
		public double Value18;
		public double Value19;
		public double Value20;
		public double Value21;
		public double Value22;
		public double Value23;
		public double Value24;
		public double Value25;
		public string Text1;
		public string Text2;
		public string Text3;
		public string Text4;
		public string Text5;
		/// <summary>
		/// Defaults to false, so a fresh struct reads as invalid.
		/// </summary>
		public bool IsValid;
		/// <summary>
		/// Both indexes default to zero; nothing here checks their range.
		/// </summary>
		public int IndexA;
		public int IndexB;
	}
}
