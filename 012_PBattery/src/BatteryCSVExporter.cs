/*
 * Writes battery measurement reports to a text file of separator-delimited lines. Each Save
 * overload checks its inputs and opens the file for overwrite. For each report it then writes, in
 * a fixed order, the header block from GetHeader, the memory line from GetMemoryHeader, the column
 * header from GetColumnHeader and the rows from GetDataBlock. It stops with false at the first
 * builder that fails. The list overload writes several reports one after another into one file,
 * pairing headers and contents by index, and the separator and decimal symbol from PCommonOpt are
 * passed down to every builder.
 */
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PBattery
{
	/// <summary>
	/// バッテリーレポートのCSV出力
	/// </summary>
	public class BatteryCsvExporter
	{
		/// <summary>
		/// バッテリーレポートCSVを保存
		/// </summary>
		/// <param name="file_path"></param>
		/// <param name="content"></param>
		/// <param name="common_header"></param>
		/// <param name="err_message"></param>
		/// <returns></returns>
		public bool Save( string file_path, StandardContent content,
			CommonHeader common_header, PCommonOpt _common_opt, ref string err_message )
		{
			// is_true stays false until every block has been written, so any early return or
			// caught exception reports failure to the caller.
			bool is_true = false;
			string _decimal = _common_opt.Decimal;
			string _separator = _common_opt.Separator;

			// パラメータチェック
			if ( string.IsNullOrEmpty( file_path ) ) return ( is_true );
			if ( content == null ) return ( is_true );
			if ( common_header == null ) return ( is_true );

			try
			{
				// Passing false for append truncates an existing file, and Encoding.UTF8 writes a
				// byte order mark first. Disposing the writer at the end of the using block
				// flushes it, so lines written before an early return stay in the file.
				using ( StreamWriter sw = new StreamWriter( file_path, false, Encoding.UTF8 ) )
				{
					string strHeader;
					string strDataBlock;
					string strColumnHeader;
					string strMemoryHeader;
					string strFooter;
					Battery batData;

					// ヘッダ情報取得
					if ( !this.GetHeader( common_header, content, _separator, out batData, out strHeader ) )
					{
						// GetHeader also casts content to Battery, so content that is not a
						// Battery stops the save here, after the file has already been created
						// empty.
						return ( is_true );
					}

					// The header text already ends with CrLfStr, so WriteLine leaves an empty line
					// after the block; the memory line behaves the same way.
					sw.WriteLine( strHeader );

					// Memoryヘッダ情報取得
					if ( !this.GetMemoryHeader( batData, _separator, out strMemoryHeader ) )
					{
						return ( is_true );
					}

					sw.WriteLine( strMemoryHeader );

					// カラムヘッダ情報取得
					if ( !this.GetColumnHeader( content, _separator, out strColumnHeader ) )
					{
						return ( is_true );
					}

					sw.WriteLine( strColumnHeader );

					// データブロックを取得
					if ( !this.GetDataBlock( content, _separator, _decimal, out strDataBlock ) )
					{
						return ( is_true );
					}

					// The data block ends with its own extra CrLfStr, so together with WriteLine
					// two empty lines follow the last row.
					sw.WriteLine( strDataBlock );

					// フッタ情報取得
					if ( !this.GetFooter( common_header, _separator, out strFooter ) )
					{
						return ( is_true );
					}


					is_true = true;
				}
			}
			catch ( System.Exception e )
			{
				// Only exceptions fill err_message; a false return from a parameter check or a
				// builder leaves it as the caller passed it.
				err_message = e.Message;
			}

			return ( is_true );
		}

		/// <summary>
		/// バッテリーレポートCSVのメモリ集約出力(新規データ生成時)
		/// </summary>
		/// <param name="file_path"></param>
		/// <param name="content"></param>
		/// <param name="common_header"></param>
		/// <param name="err_message"></param>
		/// <returns></returns>
		public bool Save( string file_path, List<StandardContent> list_content,
			List<CommonHeader> list_common_header, PCommonOpt _common_opt,
			ref string err_message )
		{
			bool is_true = false;
			string _decimal = _common_opt.Decimal;
			string _separator = _common_opt.Separator;

			// パラメータチェック
			if ( string.IsNullOrEmpty( file_path ) ) return ( is_true );
			if ( list_content == null ) return ( is_true );
			if ( list_common_header == null ) return ( is_true );

			// フロントデータ数とヘッダー数制限
			int nHeaderCount = list_common_header.Count;
			int nContentCount = list_content.Count;
			// Headers and contents are paired by index, so both lists must have the same length.
			// Two empty lists pass this check, give an empty file and return true.
			if ( nHeaderCount != nContentCount ) return ( is_true );

			try
			{
				using ( StreamWriter sw = new StreamWriter( file_path, false, Encoding.UTF8 ) )
				{
					// Reports are written back to back in list order. If report t fails, the
					// method returns false with reports 0 to t-1 and part of report t already in
					// the file.
					for ( int t = 0; t < nHeaderCount; t++ )
					{
						string strHeader;
						string strDataBlock;
						string strColumnHeader;
						string strMemoryHeader;
						string strFooter;
						Battery batData;

						// ヘッダ情報取得
						if ( !this.GetHeader( list_common_header[t], list_content[t],
							_separator, out batData, out strHeader ) )
						{
							return ( is_true );
						}

						sw.WriteLine( strHeader );

						// Memoryヘッダ情報取得
						if ( !this.GetMemoryHeader( batData, _separator, out strMemoryHeader ) )
						{
							return ( is_true );
						}

						sw.WriteLine( strMemoryHeader );

						// カラムヘッダ情報取得
						if ( !this.GetColumnHeader( list_content[t], _separator, out strColumnHeader ) )
						{
							return ( is_true );
						}

						sw.WriteLine( strColumnHeader );

						// データブロックを取得
						if ( !this.GetDataBlock( list_content[t], _separator, _decimal, out strDataBlock ) )
						{
							return ( is_true );
						}

						sw.WriteLine( strDataBlock );

						// フッタ情報取得
						if ( !this.GetFooter( list_common_header[t], _separator, out strFooter ) )
						{
							return ( is_true );
						}
					}

					is_true = true;
				}
			}
			catch ( System.Exception e )
			{
				err_message = e.Message;
			}

			return ( is_true );
		}

		/// <summary>
		/// ヘッダ情報取得
		/// </summary>
		/// <param name="common_header"></param>
		/// <param name="content"></param>
		/// <param name="str_header"></param>
		/// <returns></returns>
		private bool GetHeader( CommonHeader common_header, StandardContent content,
			string _separator, out Battery battery, out string str_header )
		{
			bool is_true = false;
			str_header = "";

			StringBuilder sb = new StringBuilder();
			// The cast runs before the null checks so that the out parameter battery is assigned
			// on every path; Save hands it on to GetMemoryHeader.
			battery = content as Battery;

			if ( common_header == null ) return ( is_true );
			if ( content == null ) return ( is_true );
			if ( battery == null ) return ( is_true );

			#region ヘッダ情報定義
			// Each item becomes a line of the form key, separator, '=', separator, quoted value.
			// For example, with separator ',' and Type "X" the line is #Type,=,"X". The full
			// separator string is used here, while SetSplit below gets only its first character,
			// so the separator must have at least one character.
			string str_header_item_Type = "#Type" + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Date = "#Date" + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Model = "#Model No." + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Serial = "#Serial No." + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Instrument = "#Instrument" + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Additional = "#Additional Info." + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Tag = "#Tag" + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Title = "#Title" + _separator + "=" + _separator + "\"{0}\"";
			string str_header_item_Comment = "#Comment" + _separator + "=" + _separator + "\"{0}\"";

			// シリアルの取得
            List<string> listSerialWithPrefix = common_header.Serial == null ? new List<string>() : common_header.Serial.Select( s => {
                // Blank serial entries become empty strings instead of being dropped, which keeps
                // their positions: ["A", " ", "B"] becomes ["#A", "", "#B"].
                string sWithPrefix = ( string.IsNullOrWhiteSpace( s ) ) ? "" : string.Format( "#{0}", s );
                return sWithPrefix;
			} ).ToList();

			// 値の設定
			str_header_item_Type = string.Format( str_header_item_Type, (
				string.IsNullOrEmpty( common_header.Type ) ?
				"" : common_header.Type ) );

			str_header_item_Date = string.Format( str_header_item_Date, (
				string.IsNullOrEmpty( common_header.Datetime ) ?
				"" : common_header.Datetime ) );

			// List-valued fields are joined by SetSplit into one quoted value, and a null list
			// gives an empty value.
			str_header_item_Model = string.Format( str_header_item_Model, (
				common_header.Model == null ? "" :
				CommonUtility.SetSplit( common_header.Model, _separator[0] ) ) );

			// No null check is needed here because listSerialWithPrefix is an empty list when
			// Serial is null.
			str_header_item_Serial = string.Format( str_header_item_Serial, (
				CommonUtility.SetSplit( listSerialWithPrefix, _separator[0] ) ) );

			str_header_item_Instrument = string.Format( str_header_item_Instrument, (
				common_header.Instrument == null ? "" :
				CommonUtility.SetSplit( common_header.Instrument, _separator[0] ) ) );

			str_header_item_Additional = string.Format( str_header_item_Additional, (
				common_header.Additional == null ? "" :
				CommonUtility.SetSplit( common_header.Additional, _separator[0] ) ) );

			str_header_item_Tag = string.Format( str_header_item_Tag, (
				common_header.Tag == null ? "" :
				CommonUtility.SetSplit( common_header.Tag, _separator[0] ) ) );

			str_header_item_Title = string.Format( str_header_item_Title, (
				string.IsNullOrEmpty( common_header.Title ) ?
				"" : common_header.Title ) );

			str_header_item_Comment = string.Format( str_header_item_Comment, (
				string.IsNullOrEmpty( common_header.Comment ) ?
				"" : common_header.Comment ) );

			#endregion

			// ヘッダブロックに格納
			sb.Append( str_header_item_Type );
			// Lines go out in the fixed order Type, Date, Model, Serial, Instrument, Additional,
			// Tag, Title, Comment, each ended by CrLfStr.
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Date );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Model );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Serial );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Instrument );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Additional );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Tag );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Title );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( str_header_item_Comment );
			sb.Append( CommonUtility.CrLfStr );

			str_header = sb.ToString();
			is_true = true;

			return ( is_true );
		}

		/// <summary>
		/// メモリーヘッダ部(レポート毎の)
		/// </summary>
		/// <param name="battery"></param>
		/// <param name="str_memory_header"></param>
		/// <returns></returns>
		private bool GetMemoryHeader( Battery battery, string _separator, out string str_memory_header )
		{
			bool is_true = false;
			str_memory_header = "";

			StringBuilder sb = new StringBuilder();
			if ( battery == null )
			{
				return ( is_true );
			}

			// The memory value follows the literal UNIT inside the quotes. With separator ',' and
			// Memory "3" the line is #Memory,=,"UNIT 3", and an empty Memory gives "UNIT ".
			string s_m = "#Memory" + _separator + "=" + _separator + "\"UNIT {0}\"";
			s_m = string.Format( s_m, string.IsNullOrEmpty( battery.Memory ) ? "" : battery.Memory );

			sb.Append( s_m );
			sb.Append( CommonUtility.CrLfStr );

			str_memory_header = sb.ToString();
			is_true = true;
			return ( is_true );
		}

		/// <summary>
		/// データヘッダ部(レポート毎の)
		/// </summary>
		/// <param name="battery"></param>
		/// <param name="str_data_header"></param>
		/// <returns></returns>
		private bool GetDataHeader( Battery battery, string _separator, out string str_data_header )
		{
			bool is_true = false;
			str_data_header = "";

			StringBuilder sb = new StringBuilder();
			if ( battery == null )
			{
				return ( is_true );
			}

			string s_u = "#Unit" + _separator + "=" + _separator + "\"{0}\"";
			string s_c1 = "#Color_R" + _separator + "=" + _separator + "\"{0}\"";
			string s_c2 = "#Color_V" + _separator + "=" + _separator + "\"{0}\"";
			string s_c3 = "#Color_T" + _separator + "=" + _separator + "\"{0}\"";
			string s_c4 = "#Color_R_WARN" + _separator + "=" + _separator + "\"{0}\"";
			string s_c5 = "#Color_R_FAIL" + _separator + "=" + _separator + "\"{0}\"";
			string s_c6 = "#Color_V_WARN" + _separator + "=" + _separator + "\"{0}\"";

			s_u = string.Format( s_u, ( string.IsNullOrEmpty( battery.Memory ) ? "" : battery.Memory ) );
			s_c1 = string.Format( s_c1, (
				battery.Color == null ? "" : string.IsNullOrEmpty( battery.Color.Color_R ) ? "" : battery.Color.Color_R ) );
			s_c2 = string.Format( s_c2, (
				battery.Color == null ? "" : string.IsNullOrEmpty( battery.Color.Color_R ) ? "" : battery.Color.Color_V ) );
			s_c3 = string.Format( s_c3, (
				battery.Color == null ? "" : string.IsNullOrEmpty( battery.Color.Color_R ) ? "" : battery.Color.Color_T ) );
			s_c4 = string.Format( s_c4, (
				battery.Color == null ? "" : string.IsNullOrEmpty( battery.Color.Color_R ) ? "" : battery.Color.Color_R_W ) );
			s_c5 = string.Format( s_c5, (
				battery.Color == null ? "" : string.IsNullOrEmpty( battery.Color.Color_R ) ? "" : battery.Color.Color_R_F ) );
			s_c6 = string.Format( s_c6, (
				battery.Color == null ? "" : string.IsNullOrEmpty( battery.Color.Color_R ) ? "" : battery.Color.Color_V_W ) );

			sb.Append( s_u );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( s_c1 );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( s_c2 );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( s_c3 );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( s_c4 );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( s_c5 );
			sb.Append( CommonUtility.CrLfStr );

			sb.Append( s_c6 );
			sb.Append( CommonUtility.CrLfStr );

			str_data_header = sb.ToString();
			is_true = true;

			return ( is_true );
		}

		/// <summary>
		/// カラムヘッダ部(バッテリー固有の)
		/// </summary>
		/// <param name="content"></param>
		/// <param name="str_column_header"></param>
		/// <returns></returns>
		private bool GetColumnHeader( StandardContent content, string _separator, out string str_column_header )
		{
			// バッテリーデータでない場合は空のカラムヘッダーを返す
			bool is_true = true;
			str_column_header = "";

			Battery imp = content as Battery;
			if ( imp == null ) return ( is_true );

			// Names come from LIST_COLUMN_HEADER in the order they were added, matching the cell
			// order in GetDataBlock. Unit columns have empty names, so with ',' the line starts
			// No.,Date,Time,R-Range,Resistance,,R-Threshold(WARNING),, and so on. Unlike the other
			// header blocks, no CrLfStr is appended.
			List<string> listColumnHeader = LIST_COLUMN_HEADER.Values.ToList<string>();
			str_column_header = CommonUtility.SetSplit( listColumnHeader, _separator[0] );

			is_true = true;
			return ( is_true );
		}

		/// <summary>
		/// バッテリーデータブロックを取得
		/// </summary>
		/// <param name="content">取得対象オブジェクト</param>
		/// <param name="str_data_block">文字列化データ</param>
		/// <returns></returns>
		private bool GetDataBlock( StandardContent content, string _separator, string _decimal, out string str_data_block )
		{
			bool is_true = false;
			str_data_block = "";

			Battery battery = content as Battery;
			// Content that is not a Battery, or a null DataList, returns false. An empty DataList
			// returns true with a block holding only one CrLfStr.
			if ( battery == null ) return ( is_true );
			if ( battery.DataList == null )
			{
				return ( is_true );
			}

			StringBuilder sb = new StringBuilder();

			//フロントの格納データ数分ループ
			foreach ( Battery.BData item in battery.DataList )
			{
				// Every cell starts empty, so rows without measurement data leave all columns
				// blank except No. and Comment.
				string No = "";
				string Date = "";
				string Time = "";
				string R_Range = "";
				string R = "";
				string R_U = "";
				string R_WARNING = "";
				string R_WARNING_U = "";
				string R_FAIL = "";
				string R_FAIL_U = "";
				string V_Range = "";
				string V = "";
				string V_U = "";
				string V_WARNING = "";
				string V_WARNING_U = "";
				string T = "";
				string T_U = "";
				string Result = "";
				string Comment = "";
				string FreqSft = "";

				EBJudge judge;
				EFreqShift freq_shift;
				EBRangeR eRangeR;
				EBRangeV eRangeV;
				EBUnitT eUnitT;


				//Exist = trueの場合は測定データのあるものとする
				if ( item.Exist )
				{
					// Items with data fill every cell. Any lookup or conversion below that fails
					// ends the whole block with false, and rows already built are dropped with the
					// local StringBuilder.
					No = ( item.D_Num ).ToString();
					Comment = ( item.Comment == null ) ? "" : item.Comment;

					Date = ( item.Date == null ) ? "" : item.Date;
					Time = ( item.Time == null ) ? "" : item.Time;


					//周波数シフトの取得
					freq_shift = ( System.Enum.IsDefined( typeof( EFreqShift ), item.FreqShift ) ?
						(EFreqShift)item.FreqShift : default( EFreqShift ) );
					// An integer FreqShift that is not defined in EFreqShift falls back to
					// default(EFreqShift), the enum's zero value, instead of failing the block.
					FreqSft = BatteryConst.GetFreqShiftString( freq_shift );

					// Rレンジの取得
					if ( !BatteryConst.GetRangeR( item.Rrange, out eRangeR ) )
					{
						return ( is_true );
					}

					// The parsed R range formats the measured resistance and both R thresholds,
					// and the parsed V range formats the voltage and the V warning threshold.
					R_Range = BatteryConst.GetRangeR( eRangeR );

					// Vレンジの取得
					if ( !BatteryConst.GetRangeV( item.Vrange, out eRangeV ) )
					{
						return ( is_true );
					}

					V_Range = BatteryConst.GetRangeV( eRangeV );

					// R値と単位の取得
					if ( !BatteryConst.GetDispValueR( item.Resistance, eRangeR, out R, out R_U ) )
					{
						return ( is_true );
					}

					// 温度単位の取得

					if ( !BatteryConst.GetUnitT( item.TempUnit, out eUnitT ) )
					{
						return ( is_true );
					}

					// Temperature is formatted with the unit parsed from TempUnit, so an unknown
					// unit ends the block before the temperature is converted.
					if ( !BatteryConst.GetDispValueT( item.Temperature, eUnitT, out T, out T_U ) )
					{
						return ( is_true );
					}

					// 電圧値と単位の取得
					if ( !BatteryConst.GetDispValueV( item.Voltage, eRangeV, out V, out V_U ) )
					{
						return ( is_true );
					}

					// 判定結果取得
					if ( !BatteryConst.GetJudge( item.C_judge, out judge ) )
					{
						return ( is_true );
					}

					#region JUDGE,K,L
					// GetJudge serves as a validity check on C_judge; the Result cell gets the raw
					// C_judge string, not a text built from the parsed enum.
					Result = item.C_judge;
					#endregion

					// Rw基準値と単位の取得
					if ( !BatteryConst.GetDispValueR( item.C_resistance_w, eRangeR, out R_WARNING, out R_WARNING_U ) )
					{
						return ( is_true );
					}

					// Rf基準値と単位の取得
					if ( !BatteryConst.GetDispValueR( item.C_resistance_f, eRangeR, out R_FAIL, out R_FAIL_U ) )
					{
						return ( is_true );
					}

					// Vw基準値と単位の取得
					if ( !BatteryConst.GetDispValueV( item.C_voltage_w, eRangeV, out V_WARNING, out V_WARNING_U ) )
					{
						return ( is_true );
					}
				}
				else
				{
					No = ( item.D_Num ).ToString();
					// Items without data have only these two cells set, and a null or empty
					// comment becomes an empty cell.
					Comment = ( string.IsNullOrEmpty( item.Comment ) ) ? "" : item.Comment;
				}


				//データ行へ格納する為、カラム順の辞書へ格納する
				Dictionary<EData, string> dicDataCell = new Dictionary<EData, string>() {
					{ EData.DataNum, No },
					{ EData.Date, Date },
					{ EData.Time, Time },
					{ EData.RangeR, R_Range },
					{ EData.R, R },
					{ EData.U_R, R_U },
					{ EData.WarningR, R_WARNING },
					{ EData.U_WarningR, R_WARNING_U },
					{ EData.FailR, R_FAIL },
					{ EData.U_FailR, R_FAIL_U },
					{ EData.RangeV, V_Range },
					{ EData.V, V },
					{ EData.U_V, V_U },
					{ EData.WarningV, V_WARNING },
					{ EData.U_WarningV, V_WARNING_U },
					{ EData.T, T },
					{ EData.U_T, T_U },
					{ EData.Judge, Result },
					{ EData.Comment, Comment },
					{ EData.FreqShift, FreqSft }
				};


				// 小数点値の変更
				SwitchDecimalSymbol( _decimal, ref dicDataCell );


				// 取得したデータ分を文字列で格納
				List<string> listDataCell = dicDataCell.Values.ToList<string>();
				// Values are taken in the order they were added, so cells line up with the names
				// in LIST_COLUMN_HEADER. As in the headers, only the separator's first character
				// is used.
				sb.Append( CommonUtility.SetSplit( listDataCell, _separator[0] ) );
				sb.Append( CommonUtility.CrLfStr );
			}

			// This extra CrLfStr adds an empty line after the last row of the block.
			sb.Append( CommonUtility.CrLfStr );
			str_data_block = sb.ToString();
			is_true = true;

			return ( is_true );
		}

		/// <summary>
		/// フッタ情報取得
		/// </summary>
		/// <param name="common_header"></param>
		/// <param name="str_footer"></param>
		/// <returns></returns>
		private bool GetFooter( CommonHeader common_header, string _separator, out string str_footer )
		{
			bool is_true = true;
			str_footer = "";

			return ( is_true );
		}

		/// <summary>
		/// 数値の小数点表記を切り替える
		/// </summary>
		/// <param name="_decimal"></param>
		/// <param name="dicDataCell"></param>
		private void SwitchDecimalSymbol( string _decimal, ref Dictionary<EData, string> dicDataCell )
		{
			if ( dicDataCell == null ) return;
			if ( dicDataCell.Count == 0 ) return;
			int num_of_row = dicDataCell.Keys.Count;
			// Keys are visited by casting 0 to Count-1 back to EData, so the keys must be
			// consecutive EData values starting at DataNum, or the indexer throws. With the 20
			// cells built in GetDataBlock, i runs from 0 to 19 and never reaches Total. Empty
			// cells are skipped, and every other cell is passed to GetDoubleString with the chosen
			// decimal symbol.
			for ( int i = (int)( EData.DataNum ); i < num_of_row; i++ )
			{
				if ( string.IsNullOrEmpty( dicDataCell[(EData)i] ) ) continue;
				dicDataCell[(EData)i] = CommonUtility.GetDoubleString( dicDataCell[(EData)i], _decimal );
			}
		}

		#region "内部変数"

		/// <summary>
		/// ヘッダー情報をカラム名定数で管理する
		/// </summary>
		private enum EHeader
		{
			Type,
			Date,
			Model,
			Serial,
			Instrument,
			Unit,
			Tag,
			Title,
			Comment,
			Total,
		}

		/// <summary>
		/// 測定データ情報をカラム名定数で管理する
		/// </summary>
		private enum EData
		{
			/// <summary>
			/// These values key both the cells of a data row and the column header names, so their
			/// order is the column order. Total equals the number of columns and has no entry in
			/// either dictionary.
			/// </summary>
			DataNum,
			Date,
			Time,
			RangeR,
			R,
			U_R,
			WarningR,
			U_WarningR,
			FailR,
			U_FailR,
			RangeV,
			V,
			U_V,
			WarningV,
			U_WarningV,
			T,
			U_T,
			Judge,
			Comment,
			FreqShift,
			Total,
		}

		/// <summary>
		/// CSVのカラムヘッダを文言定数で管理する
		/// </summary>
		private Dictionary<EData, string> LIST_COLUMN_HEADER = new Dictionary<EData, string>() {
			{ EData.DataNum, "No." },
			{ EData.Date, "Date" },
			{ EData.Time, "Time" },
			{ EData.RangeR, "R-Range" },
			{ EData.R, "Resistance" },
			{ EData.U_R, "" },
			{ EData.WarningR, "R-Threshold(WARNING)" },
			{ EData.U_WarningR, "" },
			{ EData.FailR, "R-Threshold(FAIL)" },
			{ EData.U_FailR, "" },
			{ EData.RangeV, "V-Range" },
			{ EData.V, "Voltage" },
			{ EData.U_V, "" },
			{ EData.WarningV, "V-Threshold(WARNING)" },
			{ EData.U_WarningV, "" },
			{ EData.T, "Temperature" },
			{ EData.U_T, "" },
			{ EData.Judge, "Result" },
			{ EData.Comment, "Comment" },
			{ EData.FreqShift, "FrequencyShift" },
		};

		#endregion
	}
}
