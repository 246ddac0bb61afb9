/*
 * Sorts PBattery.BatteryTrend items by one public property chosen by name and read through
 * reflection. Setting SortProperty checks the name against the type's properties and stores it,
 * Compare swaps its arguments for descending order, and CompareCore reads both values and compares
 * them.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;

namespace PBatteryViewer {
    public class BatteryTrendComparer : Comparer<PBattery.BatteryTrend> {

        private string mObject = string.Empty;
        private bool _Ascending = true;
        private SortOrder ord = SortOrder.Ascending;

        /// <summary>
        /// 比較するオブジェクトのプロパティ名
        /// </summary>
        public string SortProperty {
            get { return this.mObject; }
            set {
                Type t = typeof(PBattery.BatteryTrend);

                PropertyInfo[] typeProp = t.GetProperties();
                for (int i = 0; i < typeProp.Length; ++i) {
                    string name = typeProp[i].Name;
                    // The name must match exactly; an unknown name throws and keeps the previous
                    // name.
                    if (name.CompareTo(value) == 0) {
                        this.mObject = value;
                        return;
                    }
                }
                throw new ArgumentException("BatteryTrendComparer: SortProperty");
            }
        }

        /// <summary>
        /// 並べ替えの方向
        /// </summary>
        public SortOrder SortDirection {
            get { return ord; }
            set { ord = value; }
        }

        public override int Compare(PBattery.BatteryTrend x, PBattery.BatteryTrend y) {
            // SortOrder.None sorts the same as ascending.
            if (ord == SortOrder.Ascending || ord == SortOrder.None) {
                return CompareCore(x, y);
            } else
                return CompareCore(y, x);
        }

        private int CompareCore(PBattery.BatteryTrend x, PBattery.BatteryTrend y) {
            PropertyInfo propx = x.GetType().GetProperty(this.mObject);
            PropertyInfo propy = y.GetType().GetProperty(this.mObject);

            if (propx == null || propy == null) {
                // An item lacking the property sorts after one that has it: x lacking gives 1 - 0
                // = 1, and both lacking gives 0.
                return (propx == null ? 1 : 0) - (propy == null ? 1 : 0);
            }
            object valx = propx.GetValue(x, null);
            object valy = propy.GetValue(y, null);

            // Null values sort before any non-null value.
            if (valx == null && valy == null) return 0;
            else if (valx == null) return -1;
            else if (valy == null) return 1;

            //存在するのなら、任意の値で比較する。 
            if (valx is IComparable) {

                return ((IComparable)valx).CompareTo(valy)
                 * (this._Ascending ? 1 : -1);
            }
            // Values that are not IComparable count as equal, so their relative order is not set
            // here.
            return 0;
        }
    }
}
