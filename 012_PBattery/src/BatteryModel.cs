/*
 * Holds the DbCore instance used by the battery plugin, created in the constructor and replaceable
 * through the property, and keeps the controller passed to AddController.
 */
using GENNECTXHelper;
using BRILAVEL.GENNECT.One.Common.Model;

namespace PBattery
{
	public class BatteryModel : IModel
	{
		public DbCore DbCore
		{
			get { return mDbCore; }
			set { mDbCore = value; }
		}
		private DbCore mDbCore = null;

		private IController mController = null;

		// -------------------------------------------------------------------
		// コンストラクタ
		// -------------------------------------------------------------------
		public BatteryModel()
		{
			mDbCore = new DbCore();   // Coreの作成
		}

		public void AddController( IController controller )
		{
			mController = controller;
		}
	}
}
