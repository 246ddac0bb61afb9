namespace GENNECTXHelper
{
    /// <summary>
    /// MVCのIView用インターフェイスです。
    /// </summary>
    public interface IView
    {
        /// <summary>
        /// 指定のControllerを登録します。
        /// </summary>
        /// <param name="controller">IController</param>
        void AddController(IController controller);
    }
}
