namespace PBatteryViewer.XComponents
{
  /// <summary>
    /// カラムの型定義
    /// </summary>
    public enum EColumnType
    {
        /// <summary>
        /// テキスト
        /// </summary>
        Text,
        /// <summary>
        /// 透かし文字付きテキスト
        /// </summary>
        WatermarkText,
        /// <summary>
        /// チェック
        /// </summary>
        Check,
        /// <summary>
        /// イメージ
        /// </summary>
        Image,
        /// <summary>
        /// タグテキスト
        /// </summary>
        TagText,
    }
}
