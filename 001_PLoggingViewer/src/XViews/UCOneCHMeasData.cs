/*
 * Shows one channel of one instrument as a small row: a toggle for graph display, the channel name
 * in a read-only text box, a colour swatch for the graph line, and the latest formatted
 * measurement. A parent creates the row with a layout index, a channel index and a name, then
 * pushes names, colours and settings in through the Set methods. Measurement updates are
 * marshalled onto the UI thread before the label changes. Toggling the graph checkbox swaps its
 * icon and raises GraphDispChanged. The IsVisible flag is only stored until UpdateAll applies it,
 * and the parent reads it when sizing and sorting rows.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace PLoggingViewer.XViews
{
    /// <summary>
    /// 一測定器あたりのCH測定結果、チャンネル名、グラフ色の表示クラス
    /// </summary>
    public partial class UCOneCHMeasData : UserControl
    {
        /// <summary>
        /// Raised after the graph checkbox changes state, whether by the user or through
        /// IsGraphDisp or SetSettingInfo; the sender is this control, not the checkbox.
        /// </summary>
        public event GraphDispChangedEventhandler GraphDispChanged;
        public event GraphColorChangedEventhandler GraphColorChanged;
        public event DispCHNameChangedEventhandler DispCHNameChanged;
        // デリゲートを宣言

        public delegate void GraphDispChangedEventhandler(object sender);
        public delegate void GraphColorChangedEventhandler(object sender);
        public delegate void DispCHNameChangedEventhandler(object sender);

        /// <summary>
        /// Requested visibility; it does not touch Control.Visible until UpdateAll runs, and the
        /// parent reads it to leave hidden rows out of its height and to sort them last.
        /// </summary>
        private bool m_IsVisible = true;
        /// <summary>
        /// 表示・非表示の設定
        /// </summary>
        public bool IsVisible
        {
            get { return m_IsVisible;}
            set { m_IsVisible = value; }
        }

        /// <summary>
        /// グラフ表示・非表示の設定
        /// </summary>
        public bool IsGraphDisp
        {
            // Reads and writes the checkbox directly, so setting a different value fires
            // CheckedChanged and therefore GraphDispChanged; setting the same value fires nothing.
            get { return this.cbxGraphDisp.Checked; }
            set { this.cbxGraphDisp.Checked = value; }
        }

        /// <summary>
        /// グラフ色の設定
        /// </summary>
        private Color m_GraphColor = Color.Red;
        /// <summary>
        /// Setting this property stores the colour only; SetColor and SetSettingInfo also repaint
        /// the swatch.
        /// </summary>
        public Color GraphColor
        {
            get { return m_GraphColor; }
            set { m_GraphColor = value; }
        }

        /// <summary>
        /// チャンネル名（内部管理用）の設定
        /// </summary>
        private string m_ChMeasureName = "U1_Ins";
        /// <summary>
        /// Internal channel key; the three-argument constructor and both SetChName overloads set
        /// it, and only the string overload also copies it into Name.
        /// </summary>
        public string ChMeasureName
        {
            get { return m_ChMeasureName; }
            set { m_ChMeasureName = value; }
        }

        /// <summary>
        /// チャンネル名（表示用）の設定
        /// </summary>
        private string m_ChItemName = "U1_Ins(電圧実効値/瞬時値)";
        public string ChItemName
        {
            get { return m_ChItemName; }
            set { m_ChItemName = value; }
        }

        /// <summary>
        /// 測定結果（表示用）の設定
        /// </summary>
        private string m_MeasureValueExp = "99.9E+03 V";
        /// <summary>
        /// m_MeasureValue and m_MeasureValueExp are filled only by the dictionary update, and the
        /// exponent form is the one that reaches the label.
        /// </summary>
        private string m_MeasureValue = "99.9 kV";
        private string m_MeasureUnit = "V";

        /// <summary>
        /// 単位（表示用）の設定
        /// </summary>
        public string MeasureUnit
        {
            get { return m_MeasureUnit; }
            set { m_MeasureUnit = value; }
        }
        /// <summary>
        /// Position in the parent's default layout order; set only through a constructor and used
        /// as the sort key when the parent reorders rows.
        /// </summary>
        private int m_DefaultIndex = 0;
        public int DefaultIndex
        {
            get { return m_DefaultIndex;}
        }
        /// <summary>
        /// Channel number as the instrument counts it, independent of DefaultIndex; the parent
        /// fills it from ChannelIndex.
        /// </summary>
        private int m_CH_Index = 0;
        private int m_UserControlHeight;
        /// <summary>
        /// 機器が保持するCHのインデックス版
        /// </summary>
        public int CH_Index
        {
            get { return m_CH_Index; }
            set { m_CH_Index = value; }
        }

        public UCOneCHMeasData()
        {
            this.InitializeComponent();
            m_UserControlHeight = this.tableLayoutPanel1.Height;
        }
        
        public UCOneCHMeasData(int _DefaultIndex)
        {
            this.InitializeComponent();
            m_UserControlHeight = this.tableLayoutPanel1.Height;
            m_DefaultIndex =_DefaultIndex;
        }
        /// <summary>
        /// コンストラクラタ - 3点セットのみ受付
        /// </summary>
        /// <param name="_DefaultIndex"></param>
        /// <param name="_SerialIndex"></param>
        /// <param name="_ChName"></param>
        public UCOneCHMeasData(int _DefaultIndex, int _SerialIndex, string _ChName)
        {
            // The same name goes to both the internal and the display name until SetChName or
            // SetSettingInfo gives them different values.
            this.InitializeComponent();
            m_UserControlHeight = this.tableLayoutPanel1.Height;
            m_DefaultIndex = _DefaultIndex;//レイアウトデフォルトのためのインデックス
            m_CH_Index = _SerialIndex;
            m_ChMeasureName = _ChName;
            m_ChItemName = _ChName;
            this.tbxChname.Text = _ChName;
        }

        /// <summary>
        /// チャンネル名の初期設定
        /// </summary>
        /// <param name="_ChName"></param>
        public void SetChName(KeyValuePair<string , string> _ChName)
        {
            UpdateChName(_ChName);
        }

        public void SetChName(string _ChMeasureName, string _ChItemName)
        {
            UpdateChName(_ChMeasureName, _ChItemName);

        }


        /// <summary>
        /// 測定結果の更新メソッド（外部アクセス対応版）
        /// </summary>
        /// <param name="_onemeasurevalue"></param>
        public void SetMeasureValue(Dictionary<string, object> _onemeasurevalue)
        {
            // Invoke runs the update on the control's UI thread and blocks the caller until it
            // finishes, so a measurement thread can call this; the control's window handle must
            // already exist.
            this.Invoke(new MethodInvoker(
            () =>
            {
                UpdateMeasureValue(_onemeasurevalue);
            }));
        }

        public void SetMeasureValue(string value, string si, string unit)
        {
            // Unlike the dictionary overload, this path changes only the label and leaves
            // MeasureUnit as it was.
            this.Invoke(new MethodInvoker(
            () =>
            {
                UpdateMeasureValue(value, si, unit);
            }));
        }

        /// <summary>
        /// グラフ描画色の初期設定
        /// </summary>
        /// <param name="_GraphColor"></param>
        public void SetColor(Color _GraphColor)
        {
            SetGraphColor(_GraphColor);
        }

        /// <summary>
        /// 背景色の設定
        /// </summary>
        /// <param name="_color"></param>
        public void SetBackColor(Color _color)
        {
            // CheckedBackColor is set too, so the flat checkbox keeps the new background while
            // checked.
            this.tbxChname.BackColor = _color;
            this.tableLayoutPanel1.BackColor = _color;
            this.cbxGraphDisp.FlatAppearance.CheckedBackColor = _color;
        }

        public void SetSettingInfo(Color _GraphColor, string _ChItemName, bool _IsGraphDisp, string _MeasureUnit)
        {
            // The colour is written to both the field and the swatch, and setting IsGraphDisp to a
            // new value raises GraphDispChanged from inside this call.
            this.GraphColor = _GraphColor;
            this.picGraphColor.BackColor = _GraphColor;
            this.ChItemName = _ChItemName;
            this.tbxChname.Text = _ChItemName;
            this.IsGraphDisp = _IsGraphDisp;
            this.MeasureUnit = _MeasureUnit;
        }

        public void UpdateAll()
        {
            // Applies the stored IsVisible flag; changes to IsVisible have no visible effect
            // before this is called.
            this.Visible = m_IsVisible;
        }

        #region Update

        /// <summary>
        /// チャンネル名の初期設定
        /// </summary>
        /// <param name="_ChName"></param>
        private void UpdateChName(KeyValuePair<string, string> _ChName)
        {
            try
            {
                // Key becomes the internal name and Value the displayed one; unlike the string
                // overload, the control's Name is left unchanged.
                m_ChMeasureName = _ChName.Key;
                m_ChItemName = _ChName.Value;
                tbxChname.Text = m_ChItemName;
            }
            catch (Exception err)
            {
                MessageBox.Show(
                    err.Source + "\r\n" +
                    err.Message + "\r\n" + err.StackTrace);
            }
        }

        private void UpdateChName(string _ChMeasureName , string _ChItemName)
        {
            try
            {
                m_ChMeasureName = _ChMeasureName;
                m_ChItemName = _ChItemName;
                // This makes the internal channel name the control's Name in its parent's Controls
                // collection.
                this.Name = _ChMeasureName;
                tbxChname.Text = m_ChItemName;
            }
            catch (Exception err)
            {
                MessageBox.Show(
                    err.Source + "\r\n" +
                    err.Message + "\r\n" + err.StackTrace);
            }
        }

        /// <summary>
        /// 測定結果の更新メソッド（内部アクセス専用版）
        /// </summary>
        /// <param name="_onemeasurevalue"></param>
        private void UpdateMeasureValue(Dictionary<string, object> _onemeasurevalue)
        {
            try
            {
                // Expects string values under the keys value, exp, si and unit; a missing key or a
                // non-string value throws and lands in the catch, after any earlier fields have
                // already been overwritten.
                m_MeasureValue = (string)_onemeasurevalue["value"];
                m_MeasureValueExp = (string)_onemeasurevalue["exp"];
                var _msi = (string)_onemeasurevalue["si"];
                m_MeasureUnit = (string)_onemeasurevalue["unit"];
                // The label shows the exponent form, not the value string; for exp 1.23E+02, si k
                // and unit V it reads 1.23E+02 kV.
                UpdateMeasureValue( m_MeasureValueExp , _msi , m_MeasureUnit);
            }
            catch (Exception err)
            {
                // Errors are shown in a message box instead of being thrown, so a caller of
                // SetMeasureValue never receives them.
                MessageBox.Show(
                    err.Source + "\r\n" +
                    err.Message + "\r\n" + err.StackTrace);
            }
        }

        private void UpdateMeasureValue(string value , string si , string unit)
        {
            // No space separates prefix and unit, so an empty si gives value, space, unit, e.g.
            // 5.0 V.
            lblMeasData.Text = string.Format("{0} {1}{2}", value, si, unit);
        }


        /// <summary>
        /// グラフ描画色の更新メソッド
        /// </summary>
        /// <param name="_GraphColor"></param>
        private void SetGraphColor(Color _GraphColor)
        {

            this.picGraphColor.BackColor = _GraphColor;
            m_GraphColor = _GraphColor;

        }
        #endregion

        private void TableLayoutPanel1_MouseClick(object sender, MouseEventArgs e)
        {
        }

 
        #region event method
        private void CbxGraphDisp_CheckedChanged(object sender, EventArgs e)
        {
            // In checkImageList, index 1 is the checked icon and 0 the unchecked one, so the
            // picture follows the state.
            if (true == ((CheckBox)sender).Checked)
            {
                ((CheckBox)sender).ImageIndex = 1;
            }
            else
            {
                ((CheckBox)sender).ImageIndex = 0;
            }
            this.GraphDispChanged?.Invoke(this);
        }

        #endregion event method


        private void PicData_Click(object sender, EventArgs e)
        {

        }

        private void PictureBox2_Click(object sender, EventArgs e)
        {
            
        }

        private void TbxChname_Leave(object sender, EventArgs e)
        {
            
        }

        private void tbxChname_Click(object sender, EventArgs e)
        {
            // Selecting all text on click makes the read-only channel name easy to copy.
            tbxChname.SelectAll();
        }
    }
}
