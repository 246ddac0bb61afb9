/*
 * Builds the real-time logging MVC triple. The two-argument Initialize supplies the
 * MainViewController that the new RealTimeLoggingMainController receives.
 */
using GENNECTXHelper;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;

namespace MonitoringLibrary.XHelper
{
    /// <summary>
    /// RealTimeLoggingMainController(モニタの測定)のMVCを生成する
    /// </summary>
    public class FactoryRealTimeLogging : IFactory
    {
        /// <summary>
        /// Set only by the two-argument Initialize. Calling Initialize(view) alone leaves it null,
        /// and the controller is then constructed with null.
        /// </summary>
        private MainViewController mMainController;

        /// <summary>
        /// The field must be stored first, because CreateController reads it during
        /// Initialize(view).
        /// </summary>
        public void Initialize(IView view, MainViewController mainController)
        {
            mMainController = mainController;
            Initialize(view);
        }

        public override void Initialize(IView view)
        {
            IModel model = CreateModel();
            IController controller = CreateController(view, model);
            AddController2Model(controller, model);
            AddController2View(controller, view);
        }

        protected override IController CreateController(IView view, IModel model)
        {
            RealTimeLoggingMainController controller = new RealTimeLoggingMainController(mMainController);
            controller.Initiate(view, model);
            return controller;
        }

        protected override IModel CreateModel()
        {
            return new RealTimeLoggingModel();
        }
    }
}
