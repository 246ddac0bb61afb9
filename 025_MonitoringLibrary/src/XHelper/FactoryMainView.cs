/*
 * Builds the main view's MVC triple: it creates a DataViewerModel, creates a MainViewController
 * initiated with the view and model, then attaches that controller to both.
 */
using GENNECTXHelper;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;

namespace MonitoringLibrary.XHelper
{
    /// <summary>
    /// MainViewController(機器の検索・マップエディタ・モニタのコマンド)のMVCを生成する
    /// </summary>
    public class FactoryMainView : IFactory
    {
        public override void Initialize(IView view)
        {
            IModel model = CreateModel();
            IController controller = CreateController(view, model);
            // Attaching happens after Initiate in CreateController, so the controller already
            // holds the view and model when it is linked.
            AddController2Model(controller, model);
            AddController2View(controller, view);
        }

        protected override IController CreateController(IView view, IModel model)
        {
            MainViewController controller = new MainViewController();
            controller.Initiate(view, model);
            return controller;
        }

        protected override IModel CreateModel()
        {
            return new DataViewerModel();
        }
    }
}
