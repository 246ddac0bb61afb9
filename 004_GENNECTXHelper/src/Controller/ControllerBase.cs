namespace GENNECTXHelper.Controller
{
    /// <summary>
    /// MVCのControllerの基底クラスです。
    /// </summary>
    public abstract class ControllerBase : IController
    {
        /// <summary>
        /// MVCの初期化を行います。
        /// </summary>
        /// <param name="view">IView</param>
        /// <param name="model">Model</param>
        public abstract void Initiate(IView view, IModel model);
    }
}
