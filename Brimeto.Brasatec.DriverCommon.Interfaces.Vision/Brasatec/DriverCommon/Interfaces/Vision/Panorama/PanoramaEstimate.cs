/*
 * An estimate of panorama progress: the completed and total image counts and a time estimate, all
 * set once in the constructor. Progress is derived from the two counts as a whole-number
 * percentage.
 */
using System;
using Brimeto.Brasatec.Interfaces.Utilities.Time;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama {
	public class PanoramaEstimate : IPanoramaEstimate {
		public PanoramaEstimate(int completed, int total, ITimeEstimate timeEstimate) {
			ImagesCompleted = completed;
			ImagesTotal = total;
			TimeEstimate = timeEstimate;
		}

		public int ImagesCompleted { get; private set; }
		public int ImagesTotal { get; private set; }
		public ITimeEstimate TimeEstimate { get; private set; }

		public int Progress {
			get {
				// Integer division truncates, so 1 of 3 gives 100*1/3 = 33. A total of 0 returns 0
				// instead of dividing by zero.
				return (ImagesTotal != 0) ? 100*ImagesCompleted/ImagesTotal : 0;
			}
		}
	}
}
