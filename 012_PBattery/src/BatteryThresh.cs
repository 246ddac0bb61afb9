/*
 * A per-point list of threshold entries whose limits are kept as strings, exactly as stored, and
 * parsed only when plotted or judged. Clone makes a new list that holds the same entries.
 */
using System.Collections.Generic;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PBattery
{
    public class BatteryThresh
    {
        #region データ構造体

        /// <summary>
        /// 閾値データ部分構造体
        /// </summary>
        public class BData
        {
            public bool Exist { get; set; }             //存在
            public string Rrange { get; set; }          //Rレンジ
            public string Vrange { get; set; }          //Vレンジ
            /// <summary>
            /// Neither constructor sets this, so it stays null unless it is assigned later.
            /// </summary>
            public string Temperature { get; set; }     //おんど
            public string C_judge { get; set; }         //総合判定
            public string C_resistance_w { get; set; }  //抵抗 Warning
            public string C_resistance_f { get; set; }  //抵抗 Fail
            public string C_voltage_w { get; set; }     //電圧 Warning
            public int D_Num { get; set; }              //測定点

            #region コンストラクタ

            /// <summary>
            /// コンストラクタ
            /// </summary>
            public BData(int num)
            {
                D_Num = num;
                Exist = false;
                // A fresh entry does not exist, uses the 3 mΩ and 6 V range strings, carries the
                // None judge string and has empty limit strings.
                Rrange = BatteryConst.GetRangeR(EBRangeR.mohm_3);
                Vrange = BatteryConst.GetRangeV(EBRangeV.V_6);
                C_judge = BatteryConst.GetJudgeString(EBJudge.None);      //OFFにしてある
                C_resistance_w = "";
                C_resistance_f = "";
                C_voltage_w = "";
            }

            /// <summary>
            /// コンストラクタ
            /// </summary>
            public BData(int num, bool exist, string rrange, string vrange, string judge, string r_w, string r_f, string v_w)
            {
                // Every value is stored as given, with no parsing or validation.
                D_Num = num;
                Exist = exist;
                Rrange = rrange;
                Vrange = vrange;
                C_judge = judge;
                C_resistance_w = r_w;
                C_resistance_f = r_f;
                C_voltage_w = v_w;
            }

            #endregion
        }

        #endregion

        #region プロパティ

        public List<BData> DataList { get; set; }

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BatteryThresh()
        {
            DataList = new List<BData>();
        }

        #endregion

        #region クローンメソッド

        /// <summary>
        /// クローンメソッド
        /// </summary>
        /// <returns></returns>
        public BatteryThresh Clone()
        {
            BatteryThresh clone = new BatteryThresh();
            // Only the list is new. Changing a BData through either copy affects both, while
            // adding or removing entries does not.
            clone.DataList = this.DataList.ToList<BatteryThresh.BData>();
            return clone;
        }

        #endregion
    }
}
