namespace GENNECTXHelper
{
    /// <summary>
    /// MVCのIModel用インターフェイスです。
    /// </summary>
    public interface IModel
    {
        /// <summary>
        /// 指定のControllerを登録します。
        /// </summary>
        /// <param name="controller">IController</param>
        void AddController(IController controller);
    }
}
