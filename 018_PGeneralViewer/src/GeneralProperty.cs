namespace PGeneralViewer
{
    /// <summary>
    /// ジェネラルビューワーのプロパティ情報 (コントローラが表示時に一つ作って持つ。今は項目なし)
    /// </summary>
    public class GeneralProperty
    {
    }
}
