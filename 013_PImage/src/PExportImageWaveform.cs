/*
 * Exposes a waveform image export to the plugin host through MEF, listing JPEG, PNG, GIF and BMP
 * extensions in its metadata. Both RunExport overloads create an ImageExporter and pass it the
 * target along with the header or headers under the tag "waveform_img". They turn its bool result
 * into 1 for success or 0 for failure.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using PluginContract.Extend;

namespace PImage
{
    [InheritedExport(typeof(IPExport))]
    [ExportMetadata("Type", "export")]
    [ExportMetadata("Name", "waveform_img")]
    [ExportMetadata("Extensions", ".jpg", IsMultiple = true)]
    [ExportMetadata("Extensions", ".jpeg", IsMultiple = true)]
    [ExportMetadata("Extensions", ".png", IsMultiple = true)]
    [ExportMetadata("Extensions", ".gif", IsMultiple = true)]
    [ExportMetadata("Extensions", ".bmp", IsMultiple = true)]
    [ExportMetadata("ExtensionsEx", "", IsMultiple = true)]
    public class PExportImageWaveform : IPExport    
    {

        /// <summary>
        /// Starts true, so a newly created instance reports itself valid until Valid is set to
        /// false.
        /// </summary>
        private bool mValid = true;
        public bool Valid
        {
            get
            {
                return mValid;
            }
            set
            {
                mValid = value;
            }
        }

        public int RunExport(CommonHeader _common_header, string _target_file, PCommonOpt _common_opt, out PMessagePlugin _message)
        {
            int ret = 0;
            _message = null;

            ImageExporter exporter = new ImageExporter();
            if (!exporter.Export(_target_file, _common_header, out _message,"waveform_img"))
            {
                return ret;
            }

            ret = 1;
            return ret;
        }

        public int RunExport(List<CommonHeader> _list_common_header, string _target_folder, PCommonOpt _common_opt, out List<PMessagePlugin> _list_message)
        {
            int ret = 0;
            // The list is created before the call so that one exists even if Export adds no
            // messages. Export takes it by ref and may replace it.
            _list_message = new List<PMessagePlugin>();

            ImageExporter exporter = new ImageExporter();
            if (!exporter.Export(_target_folder, _list_common_header, ref _list_message,"waveform_img"))
            {
                return ret;
            }

            ret = 1;
            return ret;
        }
    }
}
