/*
 * Keeps everything one battery view needs: the source Battery, its plot and threshold lists, judge
 * counts, the largest ranges, mix flags, value extents and threshold colours. UpdateProperty
 * refreshes all of it from a Battery. It stores the record and colours first, then runs
 * BatteryHelper.AnalyzeBattery on the fields by ref, and finally either rebuilds the plot and
 * threshold lists or clones the ones passed in.
 */
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PBattery
{
    public class BatteryProperty
    {
        #region フィールド・プロパティ

        //---フィールド---
        private Battery mBattery = new Battery();
        private BatteryPlot mBatteryPlot = new BatteryPlot();
        private BatteryThresh mBatteryThresh = new BatteryThresh();
        private BatteryTrendCollection mTrends = new BatteryTrendCollection();
        private BatteryJudgeCount mJudgeCount = new BatteryJudgeCount();
        //最大レンジ T:温度(摂氏,華氏)
        private EBRangeR mMaxRangeR = EBRangeR.mohm_3;           //データ用レンジの最大レンジ
        private EBRangeV mMaxRangeV = EBRangeV.V_6;              //データ用レンジの最大レンジ
        private EBUnitT mUnitT = EBUnitT.degC;                  //温度初期設定用の単位
        //複数有無
        private bool mIsMixRangeR = false;
        private bool mIsMixRangeV = false;
        private bool mIsMixUnitT = false;
        //値範囲
        private BMaxMin mMaxMinR = new BMaxMin(0, 3.1);
        private BMaxMin mMaxMinV = new BMaxMin(0, 6.1);
        private BMaxMin mMaxMinT = new BMaxMin(0, 60);
        //しきい値部分
        private string mColorWarnR = BatteryConst.GetDefaultColor(EBParameter._WarnR);
        private string mColorFailR = BatteryConst.GetDefaultColor(EBParameter._FailR);
        private string mColorWarnV = BatteryConst.GetDefaultColor(EBParameter._WarnV);

        //---プロパティ---
        public Battery Battery { get { return mBattery; } set { mBattery = value; } }
        public BatteryPlot BatteryPlot { get { return mBatteryPlot; } set { mBatteryPlot = value; } }
        public BatteryThresh BatteryThresh { get { return mBatteryThresh; } set { mBatteryThresh = value; } }
        public BatteryTrendCollection Trend { get { return mTrends; } set { mTrends = value; } }
        public BatteryJudgeCount JudgeCount { get { return mJudgeCount; } set { mJudgeCount = value; } }
        public EBRangeR MaxRangeR { get { return mMaxRangeR; } set { mMaxRangeR = value; } }
        public EBRangeV MaxRangeV { get { return mMaxRangeV; } set { mMaxRangeV = value; } }
        public EBUnitT UnitT { get { return mUnitT; } set { mUnitT = value; } }
        public bool IsMixRangeR { get { return mIsMixRangeR; } set { mIsMixRangeR = value; } }
        public bool IsMixRangeV { get { return mIsMixRangeV; } set { mIsMixRangeV = value; } }
        public bool IsMixUnitT { get { return mIsMixUnitT; } set { mIsMixUnitT = value; } }
        public BMaxMin MaxMinR { get { return mMaxMinR; } set { mMaxMinR = value; } }
        public BMaxMin MaxMinV { get { return mMaxMinV; } set { mMaxMinV = value; } }
        public BMaxMin MaxMinT { get { return mMaxMinT; } set { mMaxMinT = value; } }
        public string ColorWarnR { get { return mColorWarnR; } set { mColorWarnR = value; } }
        public string ColorFailR { get { return mColorFailR; } set { mColorFailR = value; } }
        public string ColorWarnV { get { return mColorWarnV; } set { mColorWarnV = value; } }

        #endregion

        #region コンストラクタ

        public BatteryProperty() { }

        #endregion

        #region ヘルパ関数

        public void UpdateProperty(Battery battery, BatteryThresh thresh, BatteryPlot plot, BatteryThreshTable.BThreshold threshold = null)
        {
            //基本格納
            mBattery = battery;

            //しきい値部分
            ColorWarnR = battery.Color.Color_R_W;
            ColorFailR = battery.Color.Color_R_F;
            ColorWarnV = battery.Color.Color_V_W;

            //情報解析
            BatteryHelper.AnalyzeBattery
                (battery, threshold,
                ref mMaxRangeR, ref mMaxRangeV, ref mUnitT, 
                ref mIsMixRangeR, ref mIsMixRangeV, ref mIsMixUnitT, ref mMaxMinR, ref mMaxMinV, ref mMaxMinT, ref mJudgeCount);

            // Without a table threshold, the lists are rebuilt index by index from the battery.
            // With one, thresh and plot must be non-null and are cloned shallowly, so no points
            // are rebuilt from the battery's records.
            if (threshold == null)
            {
                //格納初期化
                mBatteryThresh = new BatteryThresh();
                mBatteryPlot = new BatteryPlot();

                // One plot entry and one threshold entry are created per record, in the same
                // order. Inside this branch threshold is always null, so the limits come from each
                // record.
                int pValue = battery.DataList.Count;
                if (pValue != 0)
                {
                    for (int index = 0; index < pValue; index++)
                    {
                        //個々のプロット格納
                        BDataPlot dataPlot = BatteryHelper.GetBatteryPlotData(index, battery, threshold);
                        mBatteryPlot.DataList.Add(dataPlot);

                        //個々のしきい値格納
                        BatteryThresh.BData dataThresh = BatteryHelper.GetBatteryThreshData(index, battery, threshold);
                        mBatteryThresh.DataList.Add(dataThresh);
                    }
                }
            }
            else
            {
                //クローンを使用し初期化
                mBatteryThresh = thresh.Clone();
                mBatteryPlot = plot.Clone();
            }
        }

        #endregion
    }
}
