/*
 * Parses a recorder text waveform file the same way. It takes the base header and sets the text
 * title resource only if the file exists.
 */
using System.IO;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    //MR6000のテキスト波形ファイル（「sample」を含むCSV/TXT）
    public class RecorderTextWave : Parser
    {
        public RecorderTextWave(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath))
            {
                return commonHeader;
            }

            // The title replaces anything the base Parse put there.
            commonHeader.Title = Properties.Resources.Txt_Title_RecorderText;

            return commonHeader;
        }
    }
}
