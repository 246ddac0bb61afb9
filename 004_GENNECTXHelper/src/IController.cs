namespace GENNECTXHelper
{
    /// <summary>
    /// MVCのIController用インターフェイスです。
    /// </summary>
    public interface IController
    {
        /// <summary>
        /// MVCの初期化を行います。
        /// </summary>
        /// <param name="view">IView</param>
        /// <param name="model">Model</param>
        void Initiate(IView view, IModel model);
    }
}
