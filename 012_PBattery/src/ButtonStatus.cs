/*
 * Tracks the state of twelve memory-unit buttons: A to H, plus J, L, N and P. Each ButtonStatus
 * pairs a unit with whether it can be shown (Valid) and whether it is selected. The collection
 * creates all twelve as valid and unselected. GetSelectCount and GetSelected read the same twelve
 * slots in the same order, and both ignore buttons that are not valid.
 */
using System.Collections.Generic;

namespace PBattery
{
	/// <summary>
	/// ボタンステータスクラス
	/// </summary>
	public class ButtonStatus
	{
		// --------------------------------------------------
		// インスタンス メソッド
		// --------------------------------------------------
		public ButtonStatus(EMemUnit _unit, bool _valid, bool _selected)
		{
			this.Unit = _unit;
			this.Valid = _valid;
			this.Selected = _selected;
		}

		/// <summary>
		/// Identifies the button and is also the key that ButtonStatusCollection.GetSelected uses.
		/// </summary>
		public EMemUnit Unit { get; set; }
		/// <summary>
		/// バッテリーが表示可能かどうか
		/// </summary>
		public bool Valid { get; set; }
		/// <summary>
		/// ボタン選択されている
		/// </summary>
		public bool Selected { get; set; }
	}

	/// <summary>
	/// ボタンステータスコレクションクラス
	/// </summary>
	public class ButtonStatusCollection
	{
		// --------------------------------------------------
		// クラス変数
		// --------------------------------------------------
		private ButtonStatus mStatusA = new ButtonStatus(EMemUnit.A, true, false);
		/// <summary>
		/// Every slot starts valid and unselected, so a unit drops out of the counts only after a
		/// caller marks it invalid.
		/// </summary>
		private ButtonStatus mStatusB = new ButtonStatus(EMemUnit.B, true, false);
		private ButtonStatus mStatusC = new ButtonStatus(EMemUnit.C, true, false);
		private ButtonStatus mStatusD = new ButtonStatus(EMemUnit.D, true, false);
		private ButtonStatus mStatusE = new ButtonStatus(EMemUnit.E, true, false);
		private ButtonStatus mStatusF = new ButtonStatus(EMemUnit.F, true, false);
		private ButtonStatus mStatusG = new ButtonStatus(EMemUnit.G, true, false);
		private ButtonStatus mStatusH = new ButtonStatus(EMemUnit.H, true, false);
		private ButtonStatus mStatusJ = new ButtonStatus(EMemUnit.J, true, false);
		private ButtonStatus mStatusL = new ButtonStatus(EMemUnit.L, true, false);
		private ButtonStatus mStatusN = new ButtonStatus(EMemUnit.N, true, false);
		private ButtonStatus mStatusP = new ButtonStatus(EMemUnit.P, true, false);

		// --------------------------------------------------
		// インスタンス プロパティ
		// --------------------------------------------------
		public ButtonStatus StatusA { get { return mStatusA; } set { mStatusA = value; } }
		/// <summary>
		/// The setters replace the whole ButtonStatus. The methods below read Unit from the object,
		/// not from the slot name, and a null slot would throw when read.
		/// </summary>
		public ButtonStatus StatusB { get { return mStatusB; } set { mStatusB = value; } }
		public ButtonStatus StatusC { get { return mStatusC; } set { mStatusC = value; } }
		public ButtonStatus StatusD { get { return mStatusD; } set { mStatusD = value; } }
		public ButtonStatus StatusE { get { return mStatusE; } set { mStatusE = value; } }
		public ButtonStatus StatusF { get { return mStatusF; } set { mStatusF = value; } }
		public ButtonStatus StatusG { get { return mStatusG; } set { mStatusG = value; } }
		public ButtonStatus StatusH { get { return mStatusH; } set { mStatusH = value; } }
		public ButtonStatus StatusJ { get { return mStatusJ; } set { mStatusJ = value; } }
		public ButtonStatus StatusL { get { return mStatusL; } set { mStatusL = value; } }
		public ButtonStatus StatusN { get { return mStatusN; } set { mStatusN = value; } }
		public ButtonStatus StatusP { get { return mStatusP; } set { mStatusP = value; } }


		// --------------------------------------------------
		// インスタンス メソッド
		// --------------------------------------------------
		public int GetSelectCount()
		{
			// A button counts only when it is both valid and selected; for example, A valid and
			// selected, B valid only, and C selected but invalid gives 1.
			int nCount = 0;
			if (StatusA.Valid && StatusA.Selected) nCount++;
			if (StatusB.Valid && StatusB.Selected) nCount++;
			if (StatusC.Valid && StatusC.Selected) nCount++;
			if (StatusD.Valid && StatusD.Selected) nCount++;
			if (StatusE.Valid && StatusE.Selected) nCount++;
			if (StatusF.Valid && StatusF.Selected) nCount++;
			if (StatusG.Valid && StatusG.Selected) nCount++;
			if (StatusH.Valid && StatusH.Selected) nCount++;
			if (StatusJ.Valid && StatusJ.Selected) nCount++;
			if (StatusL.Valid && StatusL.Selected) nCount++;
			if (StatusN.Valid && StatusN.Selected) nCount++;
			if (StatusP.Valid && StatusP.Selected) nCount++;

			return nCount;
		}

		public Dictionary<EMemUnit, bool> GetSelected()
		{
			// Maps each valid unit to its Selected flag, so invalid units are absent rather than
			// false; with the example above, the result is A true and B false.
			Dictionary<EMemUnit, bool> dicSelecteds = new Dictionary<EMemUnit, bool>();
			if (StatusA.Valid)
			{
				// Dictionary.Add throws ArgumentException if two slots carry the same Unit, which
				// can only happen after a setter replaces a status.
				dicSelecteds.Add(StatusA.Unit, StatusA.Selected);
			}
			if (StatusB.Valid)
			{
				dicSelecteds.Add(StatusB.Unit, StatusB.Selected);
			}
			if (StatusC.Valid)
			{
				dicSelecteds.Add(StatusC.Unit, StatusC.Selected);
			}
			if (StatusD.Valid)
			{
				dicSelecteds.Add(StatusD.Unit, StatusD.Selected);
			}
			if (StatusE.Valid)
			{
				dicSelecteds.Add(StatusE.Unit, StatusE.Selected);
			}
			if (StatusF.Valid)
			{
				dicSelecteds.Add(StatusF.Unit, StatusF.Selected);
			}
			if (StatusG.Valid)
			{
				dicSelecteds.Add(StatusG.Unit, StatusG.Selected);
			}
			if (StatusH.Valid)
			{
				dicSelecteds.Add(StatusH.Unit, StatusH.Selected);
			}
			if (StatusJ.Valid)
			{
				dicSelecteds.Add(StatusJ.Unit, StatusJ.Selected);
			}
			if (StatusL.Valid)
			{
				dicSelecteds.Add(StatusL.Unit, StatusL.Selected);
			}
			if (StatusN.Valid)
			{
				dicSelecteds.Add(StatusN.Unit, StatusN.Selected);
			}
			if (StatusP.Valid)
			{
				dicSelecteds.Add(StatusP.Unit, StatusP.Selected);
			}

			return dicSelecteds;
		}



	}

}
