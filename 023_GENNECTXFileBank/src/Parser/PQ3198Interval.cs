/*
 * Returns the generic header from the base Parser with no changes, for an existing or a missing
 * file alike.
 */
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    public class PQ3198Interval : Parser
    {

        public PQ3198Interval(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath)) {
                return commonHeader;
            }

            return commonHeader;
        }
    }
}
