/*
 * Assembly-level attribute, allowed once per assembly, that stores a version string; the
 * constructor rejects null with ArgumentNullException and the private setter leaves Version fixed
 * from outside.
 */
using System;

namespace DeviceMessages {
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
	internal class VersionAttribute : Attribute {
		public string Version { get; private set; }
		public VersionAttribute(string version) {
			if (version == null)
				throw new System.ArgumentNullException("version");
			this.Version = version;
		}
	}
}
