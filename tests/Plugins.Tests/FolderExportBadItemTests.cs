/*
 * Checks that a folder export over a mixed list writes only the items its exporter can handle,
 * still returns 1, and reports the rest as messages. Headers come from the shared AddDataSet
 * helper and are stored in the temporary bank that the partial class's constructor sets up.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using Xunit;

namespace Plugins.Tests
{
    // A folder export whose list holds an item the exporter can't take writes the others and reports that one.
    public partial class PluginJobTests
    {
        [Fact]
        public void Image_ExportFolder_WithItemsItCannotTake_WritesTheGoodOneAndReportsTheOthers()
        {
            // One general set the image exporter does not take, one real PNG, and one .png file
            // that holds plain text.
            var headers = new List<CommonHeader>
            {
                AddDataSet("general", "a_general.json", "2024/05/01 09:00:00", GeneralJson),
                AddDataSet("picture_img", "a_picture_img.png", "2024/05/01 10:00:00", bytes: Png(4, 3)),
                AddDataSet("picture_img", "fake.png", "2024/05/02 11:30:00", "not a picture"),
            };

            List<PMessagePlugin> messages;
            Assert.Equal(1, new PImage.PExportImagePicture().RunExport(headers, mOut, mOpt, out messages));

            // Only the good picture is written, named from its header time 2024/05/01 10:00:00 as
            // 20240501100000 with index 0.
            Assert.Equal(new[] { "20240501100000_picture_img_0.jpg" }, Directory.GetFiles(mOut).Select(Path.GetFileName).ToArray());
            // Two messages are expected in exactly this order, with different titles, for the two
            // items that were not written.
            Assert.Equal(new[] { "画像エクスポート: データ ファイルの作成に失敗しました。", "イメージ: データ ファイルの作成に失敗しました。" },
                messages.Select(m => m.Title + ": " + m.Message).ToArray());
        }

        [Fact]
        public void Pdf_ExportFolder_WithAnItemItCannotTake_WritesTheGoodOneAndReportsTheOther()
        {
            var headers = new List<CommonHeader>
            {
                AddDataSet("general", "a_general.json", "2024/05/01 09:00:00", GeneralJson),
                AddDataSet("pdf", "a_pdf.pdf", "2024/05/01 10:00:00", "%PDF-1.4 a\n"),
            };

            List<PMessagePlugin> messages;
            Assert.Equal(1, new PPDF.PExportPdf().RunExport(headers, mOut, mOpt, out messages));

            Assert.Equal("%PDF-1.4 a\n", File.ReadAllText(Path.Combine(mOut, "20240501100000_pdf_0.pdf")));
            // The general item is not written and yields a single warning whose text starts with
            // the expected sentence.
            PMessagePlugin message = Assert.Single(messages);
            Assert.Equal(EPMessageType.WARNING, message.MessageType);
            Assert.StartsWith("ファイルの生成に失敗しました。", message.Message);
        }
    }
}
