/*
 * Describes a serialisable table of threshold entries, using DataContract so that each property
 * maps to a fixed key name and order. Each BThreshold holds a point number, a name, the range
 * strings and warning and fail limits formatted as text. The default table fills in
 * Thresh_Data_Count entries numbered from 1 with zero limits, and a non-default table starts
 * empty.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace PBattery
{
    [DataContract]
    public class BatteryThreshTable
    {
        #region データ構造体

        /// <summary>
        /// テーブル閾値構造体(DataMember属性付き) 
        /// </summary>
        [DataContract]
        public class BThreshold
        {
            /// <summary>
            /// Name sets the serialised key, and Order sets the position of the member within the
            /// entry.
            /// </summary>
            [DataMember(Name = "exist", Order = 1)]
            public bool Exist { get; set; }             //格納されているか
            [DataMember(Name = "d_num", Order = 2)]
            public int D_Num { get; set; }              //点
            [DataMember(Name = "name", Order = 3)]
            public string Name { get; set; }            //名称
            [DataMember(Name = "r_range", Order = 4)]
            public string Rrange { get; set; }          //Rレンジ
            [DataMember(Name = "c_resistance_w", Order = 5)]
            public string C_resistance_w { get; set; }  //抵抗 Warning
            [DataMember(Name = "c_resistance_f", Order = 6)]
            public string C_resistance_f { get; set; }  //抵抗 Fail
            [DataMember(Name = "v_range", Order = 7)]
            public string Vrange { get; set; }          //Vレンジ
            [DataMember(Name = "c_voltage_w", Order = 8)]
            public string C_voltage_w { get; set; }     //電圧 Warning

            #region コンストラクタ

            /// <summary>
            /// コンストラクタ(null回避用)
            /// </summary>
            public BThreshold()
            {
                // The limits are zero, formatted for the 3 mΩ and 6 V ranges, which are also the
                // defaults for the range strings.
                Exist = false;
                D_Num = 0;
                Name = "";
                Rrange = BatteryConst.GetRangeR(EBRangeR.mohm_3);
                C_resistance_f = BatteryConst.GetFormatValueR(0, EBRangeR.mohm_3);
                C_resistance_w = BatteryConst.GetFormatValueR(0, EBRangeR.mohm_3);
                Vrange = BatteryConst.GetRangeV(EBRangeV.V_6);
                C_voltage_w = BatteryConst.GetFormatValueV(0, EBRangeV.V_6);
            }

            /// <summary>
            /// コンストラクタ
            /// </summary>
            public BThreshold(int d_num)
            {
                // This matches the parameterless constructor except that it takes the point
                // number.
                Exist = false;
                D_Num = d_num;
                Name = "";
                Rrange = BatteryConst.GetRangeR(EBRangeR.mohm_3);
                C_resistance_f = BatteryConst.GetFormatValueR(0, EBRangeR.mohm_3);
                C_resistance_w = BatteryConst.GetFormatValueR(0, EBRangeR.mohm_3);
                Vrange = BatteryConst.GetRangeV(EBRangeV.V_6);
                C_voltage_w = BatteryConst.GetFormatValueV(0, EBRangeV.V_6);
            }

            #endregion
        }

        #endregion

        #region プロパティ

        /// <summary>
        /// The whole table serialises as a single "thresholds" array.
        /// </summary>
        [DataMember(Name = "thresholds", Order = 1)]
        public List<BThreshold> Thresholds { get; set; }

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BatteryThreshTable(bool bDefault)
        {
            Thresholds = new List<BThreshold>();

            // With bDefault false the table stays empty.
            if (bDefault == false)
            {
            }
            else
            {
                // Entries are numbered 1 to Thresh_Data_Count, and each one has Exist false and
                // zero limits.
                for (int i = 0; i < BatteryConst.Thresh_Data_Count; i++)
                {
                    //プロット
                    BThreshold tData = new BThreshold(i + 1);
                    Thresholds.Add(tData);
                }
            }
        }

        #endregion
    }
}
