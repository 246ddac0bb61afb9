namespace GENNECTXHelper
{
    /// <summary>
    /// MVCのIFactoryインターフェイスです。
    /// </summary>
    public abstract class IFactory
    {
        /// <summary>
        /// MVC3の初期化を行います。
        /// </summary>
        /// <param name="view">View</param>
        public abstract void Initialize(IView view);

        /// <summary>
        /// Controllerを生成します。
        /// </summary>
        /// <param name="view">Viewを指定します。</param>
        /// <param name="model">Modelを指定します。</param>
        /// <returns>IController</returns>
        protected abstract IController CreateController(IView view, IModel model);

        /// <summary>
        /// Modelを生成します。
        /// </summary>
        /// <returns>Model</returns>
        protected abstract IModel CreateModel();

        /// <summary>
        /// 指定のViewに指定のControllerを登録します。
        /// </summary>
        /// <param name="controller">IController</param>
        /// <param name="view">IView</param>
        protected void AddController2View(IController controller, IView view)
        {
            if (controller == null || view == null)
            {
                throw new System.NullReferenceException("The controller or view is null.");
            }
            view.AddController(controller);
        }

        /// <summary>
        /// 指定のModelに指定のControllerを登録します。
        /// </summary>
        /// <param name="controller">Controller</param>
        /// <param name="model">Model</param>
        protected void AddController2Model(IController controller, IModel model)
        {
            if (controller == null || model == null)
            {
                throw new System.NullReferenceException("The controller or view is null.");
            }
            model.AddController(controller);
        }
    }
}
