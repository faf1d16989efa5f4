/*
 * Mutable value type holding five status flags, five readings, a timestamp, a duration and a
 * Vector2 offset; assignment copies every field.
 */
using System;

namespace DeviceMessages {
	internal struct CalibrationRecord {
		public bool IsComplete;
		public bool IsApproved;
		public bool IsStored;
		public bool IsFlagged;
		public bool IsDefault;
		public double Reading1;
		public double Reading2;
		public double Reading3;
		public double Reading4;
		public double Reading5;
		public System.DateTime Timestamp;
		public long Duration;
		public Vector2 Offset;
	}
}
