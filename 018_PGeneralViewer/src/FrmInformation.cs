/*
 * Dockable pane that shows the selected data's header as property and value text and, when the
 * model holds an image for that header's UUID, a preview below it. Update clears both views first,
 * so a null header leaves them empty.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PBatteryViewer.XComponents;
using WeifenLuo.WinFormsUI.Docking;

namespace PGeneralViewer
{
    /// <summary>
    /// 選んだデータのヘッダ情報 (項目と値、画像ならプレビュー)
    /// </summary>
    public class FrmInformation : DockContent
    {
        private readonly GeneralViewerController mController;
        private readonly RichTextBoxEx rtbxInformation = new RichTextBoxEx { Dock = DockStyle.Fill, ReadOnly = true };
        private readonly ImageViewerEx.ExViewer imvInformation = new ImageViewerEx.ExViewer { Dock = DockStyle.Bottom, Height = 120 };

        public FrmInformation(GeneralViewerController controller)
        {
            mController = controller;
            Text = "Information";
            Controls.Add(rtbxInformation);
            Controls.Add(imvInformation);
        }

        public RichTextBox RtbxInformation { get { return rtbxInformation; } }

        public void Update(CommonHeader header, Dictionary<string, string> dic_plugintypes_string)
        {
            rtbxInformation.Clear();
            imvInformation.Clear();
            if (header == null) return;

            Dictionary<string, List<string>> property_value;
            // The text is filled only when the header utility reports success; otherwise it stays
            // cleared.
            if (CommonHeaderUtility.GetHeaderPropertyValue(header, dic_plugintypes_string, out property_value))
                rtbxInformation.UpdatePropertyValues(property_value);
            // A null UUID is looked up as an empty string rather than null.
            if (mController.Model.DicImages.ContainsKey(header.Uuid ?? "")) imvInformation.Image = mController.Model.DicImages[header.Uuid];
        }
    }
}
