/*
 * Holds bound pairs: BMaxMin stores two doubles as given, while BDateTimeMaxMin stores two
 * DateTime bounds and recomputes Span as Max minus Min whenever either bound is set.
 */
using System;

namespace PBattery
{
	public class BMaxMin
	{
		public double Min { get; set; }
		public double Max { get; set; }

		public BMaxMin(double min, double max)
		{
			Min = min;
			Max = max;
		}
		public void Set(double min, double max)
		{
			Min = min;
			Max = max;
		}
	}

	public class BDateTimeMaxMin
	{
		/// <summary>
		/// The bounds start inverted (MaxValue and MinValue), so Span stays negative until both
		/// real bounds are assigned; for example, Min 10:00 then Max 10:30 gives 30 minutes.
		/// </summary>
		private DateTime mMin = DateTime.MaxValue;
		private DateTime mMax = DateTime.MinValue;

		public DateTime Min
		{
			get
			{
				return this.mMin;
			}
			set
			{
				this.mMin = value;
				this.Span = this.Max - this.Min;
			}
		}
		public DateTime Max 
		{ 
			get
			{
				return this.mMax;
			}
			set
			{
				this.mMax = value;
				this.Span = this.Max - this.Min;
			}
		}
		public TimeSpan Span { get; set; }

		public BDateTimeMaxMin(DateTime min, DateTime max)
		{
			Min = min;
			Max = max;
		}
		public void Set(DateTime min, DateTime max)
		{
			Min = min;
			Max = max;
		}
	}
}
