/*
 * Parser subclass that keeps the base header and, when the file exists, sets the title to the
 * MR6000 other-file resource; the file body is never read.
 */
using System.IO;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    public class MR6000Other : Parser
    {
        public MR6000Other(string file, string serial, string model)
            : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath))
            {
                return commonHeader;
            }

            commonHeader.Title = Properties.Resources.Txt_Title_MR6000Other;

            return commonHeader;
        }
    }
}
