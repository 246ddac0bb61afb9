/*
 * Builds the real-time logging model and controller for a view. Initialize first creates a
 * RealTimeLoggingModel, then a RealTimeLoggingMainController initiated with that view and model,
 * and finally registers the controller with both. The model has to exist before the controller
 * because Initiate receives it.
 */
using System.Windows.Forms;
using PLoggingViewer.XAccess;
using PLoggingViewer.XController;
using GENNECTXHelper;

namespace PLoggingViewer.XHelper
{
    public class FactoryRealTimeLogging : IFactory
    {
        public override void Initialize(IView view)
        {
            IModel _m = CreateModel();
            IController _c = CreateController(view, _m);
            AddController2View(_c, view);
            AddController2Model(_c, _m);
        }

        protected override IController CreateController(IView view, IModel model)
        {
            RealTimeLoggingMainController _controller = new RealTimeLoggingMainController();

            _controller.Initiate(view, model);

            return _controller;
        }

        protected override IModel CreateModel()
        {
            return new RealTimeLoggingModel();
        }
    }
}
