/*
 * Reports fixed identity values for the mock GNSS driver; every property returns a constant.
 */
using System;
using Brimeto.Brasatec;
namespace BuildInfo
{
	internal class MockDriverInformation : IDriverInformation
	{
		/// <summary>
		/// Each read builds a new Guid from the same string, so callers always get an equal value.
		/// </summary>
		public Guid UniqueId => new Guid("12326F74-615E-444f-B900-ACCBE3F4EF98");

		public string DisplayName => "Brimeto Mock Gnss";
		public string Version => "2022.0.387.25086";
		public string Copyright => "Copyright (c) 2020, Brimeto Inc.";
		public string LicenseName => "BrimetoMockGnss";
	}
}
