/*
 * Exposes a viewer plugin to a MEF host, with the export attributes describing it. RunViewer finds
 * the latest installed IWTSampApp.exe through GennectOneUtility and starts it as a separate
 * process. It uses none of its parameters and reports failures only in message boxes, never to the
 * caller.
 */
using PluginContract;
using System;
using System.ComponentModel.Composition;
using System.Diagnostics;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PImpulse
{
	/// <summary>
	/// Entries marked IsMultiple are gathered by MEF into an array under their key.
	/// </summary>
	[InheritedExport(typeof(IPViewer))]
	[ExportMetadata("Type", "viewer")]
	[ExportMetadata(@"Name", @"Impulse")]
	[ExportMetadata(@"ExecutableType", EExecutableType.Common)]
	[ExportMetadata(@"Executable", @"IWTSampApp.exe")]
	[ExportMetadata(@"InstallName", @"")]
	[ExportMetadata(@"MinExecutableVersion", @"1.0.0.0", IsMultiple = true)]
	[ExportMetadata(@"MinExecutableVersionGENNECT", @"1.0.0.0", IsMultiple = true)]
	[ExportMetadata(@"ExecutableID", @"049785AC-A29D-4AAD-9C7A-70D636063B27")]
	[ExportMetadata(@"Support", @"Impulse", IsMultiple = true)]
	public class PViewerImpulse : IPViewer
	{
		//--------------------------------------------------
		// IPViewer メンバ(プロパティ)
		//--------------------------------------------------

		/// <summary>
		/// プラグインファイル有効性ゲッタ・セッタ
		/// </summary>
		public bool Valid
		{
			get { return mValid; }
			set { mValid = value; }
		}

		//--------------------------------------------------
		// IPViewer メンバ関数
		//--------------------------------------------------

		/// <summary>
		/// ビューア起動メソッド
		/// </summary>
		/// <param name="_file_common_header">データ名.csv (→ Program_Define.cs参照)</param>
		/// <param name="_data_store">プラグインの独自フォルダ ： ファイルの保存先</param>
		/// <param name="_exe_path">.exeを起動するための完全パス(通常、使うことは無い)</param>
		/// <param name="_common_opt">プラグイン呼出し時に渡される共通オプション(通常はnull) IPDefine部で実装して下さい</param>
		public void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt)
		{
			try
			{
				string file = "";
				string version = "";
				// Only a true result lets execution reach Process.Start; on false the user is told
				// the viewer was not found.
				if (!GennectOneUtility.GetLatestExecutable(@"IWTSampApp.exe", "Impulse Winding Tester", "BRILAVEL", out file, out version))
				{
					MessageBox.Show(Properties.Resources.Message_Viewer_Not_Found);
					return;
				}
				// Starts the executable with no arguments, so the data file passed in is not given
				// to the viewer.
				Process.Start(file);
			}
			catch (Exception l__ex)
			{
				// Exceptions from the lookup or from launching the process are shown as text
				// instead of reaching the host.
				MessageBox.Show(l__ex.Message); // StartViewer_失敗
			}
		}

		//--------------------------------------------------
		// フィールド
		//--------------------------------------------------

		/// <summary>
		/// プラグインファイル有効性
		/// </summary>
		private bool mValid = true;
	}
}
