/*
 * Reports fixed identity values for the driver. Every property returns a constant, and the
 * constructor sets nothing, so any two instances report the same values.
 */
namespace App.Scanning
{
    using System;
    using Brimeto.Brasatec;

    /// <summary>
    /// Driver information
    /// </summary>
    internal class MockDriverInformation : IDriverInformation
    {
        public MockDriverInformation()
        {
        }

        public Guid UniqueId
        {
            // A new Guid is parsed from the same string on each read, so repeated reads compare
            // equal but are separate values.
            get { return new Guid("9D5B5BD5-0CF6-44d1-AC40-9652BD4BA485"); }
        }

        public string DisplayName
        {
            get { return "Brimeto Mock Scanner"; }
        }

        public string Version
        {
            get { return "2022.0.387.25086"; }
        }

        public string Copyright
        {
            get { return "Copyright (c) 2020, Brimeto Inc."; }
        }

        public string LicenseName
        {
            get { return "BrimetoMockScanner"; }
        }
    }
}
