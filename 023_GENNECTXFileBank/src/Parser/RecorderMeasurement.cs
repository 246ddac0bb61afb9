/*
 * Parses a recorder measurement file by filling the common header through the base Parser. When
 * the file exists, it then replaces the title with the measurement title resource.
 */
using System.IO;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    //MR6000の測定値ファイル（「sample」を含まないCSV/TXT）
    public class RecorderMeasurement : Parser
    {
        public RecorderMeasurement(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            // The base header is built first, so a missing file still returns whatever the base
            // filled in.
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath))
            {
                return commonHeader;
            }

            commonHeader.Title = Properties.Resources.Txt_Title_RecorderMeasure;

            return commonHeader;
        }
    }
}
