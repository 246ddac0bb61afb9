/*
 * Defines the battery record serialized as a data contract: a memory string, one colour set and a
 * list of per-position measurement entries. The colour set starts with six-digit RGB codes, and
 * the entries keep every reading as a string, so callers parse or convert them elsewhere.
 * BatteryColorHelper.GetArgbColor accepts this six-digit form. The bool constructor can prefill
 * the list with BatteryConst.Unit_Data_Count empty entries, numbered from 1.
 */
using PluginContract;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace PBattery
{
	[DataContract]
	public class Battery : StandardContent
	{
		/// <summary>
		/// メモリ番号
		/// </summary>
		[DataMember(Name = "memory", Order = 1)]
		public string Memory { get; set; }

		/// <summary>
		/// 現在色データ
		/// </summary>
		[DataMember(Name = "color", Order = 2)]
		public BColor Color { get; set; }

		/// <summary>
		/// マトリクスごとのデータ
		/// </summary>
		[DataMember(Name = "data", Order = 3)]
		public List<BData> DataList { get; set; }

		/// <summary>
		/// This overload is chosen for new Battery() because C# overload resolution prefers a
		/// candidate that needs no omitted optional arguments; the data list starts empty.
		/// </summary>
		public Battery()
		{
			this.Memory = "";
			this.Color = new BColor();
			this.DataList = new List<BData>();
		}

		public Battery(bool bDefault = false)
		{
			// Passing false gives the same result as the parameterless constructor.
			if (!bDefault)
			{
				this.Memory = "";
				this.Color = new BColor();
				this.DataList = new List<BData>();
			}
			else
			{
				// Builds one BData per position, with D_Num running from 1 to Unit_Data_Count.
				// Memory and Color are assigned inside the loop, so if the count is zero they stay
				// null.
				this.DataList = new List<BData>();
				for (int i = 0; i < BatteryConst.Unit_Data_Count; i++)
				{
					BColor bcolor = new BColor();
					BData bdata = new BData(i + 1);

					this.Memory = "";
					this.Color = bcolor;
					this.DataList.Add(bdata);
				}
			}
		}

		/// <summary>
		/// パラメータごとの色データ
		/// </summary>
		[DataContract]
		public class BColor
		{
			/// <summary>
			/// 抵抗色
			/// </summary>
			[DataMember(Name = "color_r", Order = 1)]
			public string Color_R { get; set; }

			/// <summary>
			/// 電圧色
			/// </summary>
			[DataMember(Name = "color_v", Order = 2)]
			public string Color_V { get; set; }

			/// <summary>
			/// 温度色
			/// </summary>
			[DataMember(Name = "color_t", Order = 3)]
			public string Color_T { get; set; }

			/// <summary>
			/// 抵抗警告色
			/// </summary>
			[DataMember(Name = "color_r_w", Order = 4)]
			public string Color_R_W { get; set; }

			/// <summary>
			/// 抵抗危険色
			/// </summary>
			[DataMember(Name = "color_r_f", Order = 5)]
			public string Color_R_F { get; set; }

			/// <summary>
			/// 電圧警告色
			/// </summary>
			[DataMember(Name = "color_v_w", Order = 6)]
			public string Color_V_W { get; set; }

			/// <summary>
			/// The defaults are bare RRGGBB strings without '#' or alpha; GetArgbColor turns, for
			/// example, "FFFF00" into "#FFFFFF00".
			/// </summary>
			public BColor()
			{
				// "#FF649664"
				this.Color_R = "649664";
				// "#FF646496"
				this.Color_V = "646496";
				// "#FF966464"
				this.Color_T = "966464";
				this.Color_R_W = "FFFF00";
				this.Color_R_F = "FF0000";
				this.Color_V_W = "FFFF00";
			}
		}

		/// <summary>
		/// マトリクスごとのデータ
		/// </summary>
		[DataContract]
		public class BData
		{
			/// <summary>
			/// 有無
			/// </summary>
			[DataMember(Name = "exist", Order = 1)]
			public bool Exist { get; set; }

			/// <summary>
			/// 測定日
			/// </summary>
			[DataMember(Name = "date", Order = 2)]
			public string Date { get; set; }

			/// <summary>
			/// 測定時間
			/// </summary>
			[DataMember(Name = "time", Order = 3)]
			public string Time { get; set; }

			/// <summary>
			/// 抵抗レンジ
			/// </summary>
			[DataMember(Name = "r_range", Order = 4)]
			public string Rrange { get; set; }

			/// <summary>
			/// 抵抗値
			/// </summary>
			[DataMember(Name = "resistance", Order = 5)]
			public string Resistance { get; set; }

			/// <summary>
			/// 電圧レンジ
			/// </summary>
			[DataMember(Name = "v_range", Order = 6)]
			public string Vrange { get; set; }

			/// <summary>
			/// 電圧値
			/// </summary>
			[DataMember(Name = "voltage", Order = 7)]
			public string Voltage { get; set; }

			/// <summary>
			/// 温度値
			/// </summary>
			[DataMember(Name = "temperature", Order = 8)]
			public string Temperature { get; set; }

			/// <summary>
			/// 判定
			/// </summary>
			[DataMember(Name = "c_judge", Order = 9)]
			public string C_judge { get; set; }

			/// <summary>
			/// 警告抵抗値
			/// </summary>
			[DataMember(Name = "c_resistance_w", Order = 10)]
			public string C_resistance_w { get; set; }

			/// <summary>
			/// 危険抵抗値
			/// </summary>
			[DataMember(Name = "c_resistance_f", Order = 11)]
			public string C_resistance_f { get; set; }

			/// <summary>
			/// 警告電圧値
			/// </summary>
			[DataMember(Name = "c_voltage_w", Order = 12)]
			public string C_voltage_w { get; set; }

			/// <summary>
			/// 測定数
			/// </summary>
			[DataMember(Name = "d_num", Order = 13)]
			public int D_Num { get; set; }

			/// <summary>
			/// 周波数シフト
			/// </summary>
			[DataMember(Name = "freq_shift", Order = 14)]
			public int FreqShift { get; set; }

			/// <summary>
			/// コメント
			/// </summary>
			[DataMember(Name = "comment", Order = 15)]
			public string Comment { get; set; }

			/// <summary>
			/// 温度単位
			/// </summary>
			[DataMember(Name = "temp_unit", Order = 16)]
			public int TempUnit { get; set; }

			/// <summary>
			/// Leaves every field at its type default: strings null, numbers zero and Exist false,
			/// so D_Num is 0 here.
			/// </summary>
			public BData()
			{
			}

			/// <summary>
			/// Marks the entry as empty (Exist false, readings and thresholds null) and keeps num
			/// as D_Num, so entries made by Battery(true) are numbered 1, 2, 3 and so on.
			/// </summary>
			public BData(int num)
			{
				Exist = false;
				Date = null;
				Time = null;
				Rrange = null;
				Resistance = null;
				Vrange = null;
				Voltage = null;
				Temperature = null;
				C_judge = null;
				C_resistance_w = null;
				C_resistance_w = null;
				C_voltage_w = null;
				D_Num = num;
				FreqShift = 0;
				Comment = null;
				TempUnit = 0;
			}

		}
	}

}
