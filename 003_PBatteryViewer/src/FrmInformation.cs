/*
 * Shows details of the selected item in a right-docked panel, with its header properties as text
 * on one side of a split and a preview image on the other. Update is the entry point: a null or
 * non-header object clears both views. Otherwise UpdatePreviewImage picks a picture and
 * CommonHeaderUtility supplies the property lines. Any exception clears both views and reports its
 * message as an error.
 */
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using ImageViewerEx;
using PBattery;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using WeifenLuo.WinFormsUI.Docking;

namespace PBatteryViewer
{
    public class FrmInformation : DockContent
    {
        private BatteryViewerController mController;
        private SplitContainer splitContainer1;
        private ExViewer imvInformation;
        private XComponents.RichTextBoxEx rtbxInformation;
        private System.ComponentModel.IContainer components = null;

        public FrmInformation(BatteryViewerController controller)
        {
            InitializeComponent();
            mController = controller;

            // This runs after InitializeComponent because the text box must exist before its
            // native handle is used.
            NativeMethods.SendMessage(this.rtbxInformation.Handle, 203, 1, new[] { 8 });
        }

        /// <summary>
        /// The object is checked with as, so null or any other type clears the panel instead of
        /// failing. The dictionary is passed unchanged to the property lookup.
        /// </summary>
        public void Update(object obj, Dictionary<string, string> dic_plugintypes_string)
        {
            try
            {
                var header = obj as CommonHeader;
                if (header == null)
                {
                    this.imvInformation.Clear();
                    this.rtbxInformation.Clear();
                }
                else
                {
                    this.UpdatePreviewImage(header);
                    Dictionary<string, List<string>> property_value;
                    // If the lookup returns false, the text keeps its previous contents even
                    // though the image has already been replaced.
                    if (CommonHeaderUtility.GetHeaderPropertyValue(header, dic_plugintypes_string, out property_value))
                        this.rtbxInformation.UpdatePropertyValues(property_value);  
                }
            }
            catch (Exception ex)
            {
                // Clearing both views avoids leaving a half-updated panel, such as a new image
                // beside old text.
                imvInformation.Clear();
                this.rtbxInformation.Clear();
                ex.Message.ShowMsgError();
            }
        }

        private void UpdatePreviewImage(CommonHeader header)
        {
            if (header == null)
            {
                this.imvInformation.Clear();
                return;
            }

            // Only types that map to PBATTERY_MEASUREMENT get a preview, and every other group
            // clears the viewer.
            var filegroup = BatteryIOHelper.GetRoughFileGroup(header.Type);
            switch (filegroup)
            {
                case EFileGroup.PBATTERY_MEASUREMENT:
                    var data_group = filegroup.ConvertFileGroup2DataGroup();
                    string dataFolderPath;
                    List<string> dataFileList;
                    // The data files are looked up in the header's folder, and if they cannot be
                    // listed the viewer is cleared.
                    if (!CommonHeaderUtility.GetDataFileList(data_group, header.Folder, out dataFolderPath, out dataFileList))
                    {
                        this.imvInformation.Clear();
                        return;
                    }
                    var img = GennectOneUtility.CreateImage(dataFileList[0]) as Bitmap; // 複数ファイルがある場合、暗いものを選ばれる時が有るので、先頭のファイルを使用する
                    // The result is cast with as, so an image that is not a Bitmap is treated the
                    // same as no image.
                    if (img != null)
                        this.imvInformation.Image = img;
                    else
                        this.imvInformation.Clear();
                    return;
                default:
                    this.imvInformation.Clear();
                    return;
            }

        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmInformation));
            this.splitContainer1 = new SplitContainer();
            this.rtbxInformation = new XComponents.RichTextBoxEx();
            this.imvInformation = new ExViewer();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            resources.ApplyResources(this.splitContainer1, "splitContainer1");
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Panel1.Controls.Add(this.rtbxInformation);
            this.splitContainer1.Panel2.Controls.Add(this.imvInformation);
            // 
            // rtbxInformation
            // 
            resources.ApplyResources(this.rtbxInformation, "rtbxInformation");
            this.rtbxInformation.Name = "rtbxInformation";
            this.rtbxInformation.ReadOnly = true;
            // 
            // imvInformation
            // 
            resources.ApplyResources(this.imvInformation, "imvInformation");
            this.imvInformation.ForeColor = SystemColors.ControlText;
            this.imvInformation.GifAnimation = false;
            this.imvInformation.GifFPS = 15D;
            this.imvInformation.Image = null;
            this.imvInformation.MenuColor = Color.FromArgb(37, 73, 150);
            this.imvInformation.MenuPanelColor = Color.FromArgb(37, 73, 150);
            this.imvInformation.Name = "imvInformation";
            this.imvInformation.Rotation = 0;
            this.imvInformation.Scrollbars = false;
            this.imvInformation.Zoom = 100D;
            // 
            // FrmInformation
            // 
            this.AllowEndUserDocking = false;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CloseButtonVisible = false;
            this.ControlBox = false;
            this.Controls.Add(this.splitContainer1);
            this.DockAreas = DockAreas.DockRight;
            this.Name = "FrmInformation";
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
