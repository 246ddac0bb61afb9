/*
 * Holds integer range and threshold settings: range, warning and fail for R, and range and warning
 * for V, all zero by default.
 */
namespace PBattery
{
	public class BatteryThreshInt
	{
		private int mRangeR = 0;
		private int mWarningR = 0;
		private int mFailR = 0;
		private int mRangeV = 0;
		private int mWarningV = 0;

		public int RangeR { get { return mRangeR; } set { mRangeR = value; } }
		public int WarningR { get { return mWarningR; } set { mWarningR = value; } }
		public int FailR { get { return mFailR; } set { mFailR = value; } }
		public int RangeV { get { return mRangeV; } set { mRangeV = value; } }
		public int WarningV { get { return mWarningV; } set { mWarningV = value; } }

		public BatteryThreshInt()
		{
			mRangeR = 0;
			mWarningR = 0;
			mFailR = 0;
			mRangeV = 0;
			mWarningV = 0;
		}

		/// <summary>
		/// Arguments map in order: range_r, c_w_r and c_f_r set the R values, and range_v and c_w_v
		/// set the V values.
		/// </summary>
		public BatteryThreshInt(int range_r, int c_w_r, int c_f_r, int range_v, int c_w_v)
		{
			mRangeR = range_r;
			mWarningR = c_w_r;
			mFailR = c_f_r;
			mRangeV = range_v;
			mWarningV = c_w_v;
		}

	}
}
