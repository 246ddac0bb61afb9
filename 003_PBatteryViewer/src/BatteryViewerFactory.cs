/*
 * Builds the battery viewer's model and controller for a given view and wires them together.
 * Initialize creates a new BatteryViewerModel, passes the view and model to a new
 * BatteryViewerController through Initiate, and then registers that controller with both the view
 * and the model.
 */
using GENNECTXHelper;
using System.Windows.Forms;

namespace PBatteryViewer
{
    /// <summary>
    /// PBatteryViewer生成クラス
    /// </summary>
    public class BatteryViewerFactory : IFactory
    {
        /// <summary>
        /// View、Controller、Modelの生成
        /// </summary>
        public override void Initialize(IView view)
        {
            // The model is created first because CreateController needs it for Initiate.
            IModel model = CreateModel();
            IController controller = CreateController(view, model);
            // Registration comes after Initiate, so the view and model both receive a controller
            // that already holds them.
            AddController2View(controller, view);
            AddController2Model(controller, model);
        }

        /// <summary>
        /// Controllerの作成
        /// </summary>
        protected override IController CreateController(IView view, IModel model)
        {
            BatteryViewerController controller = new BatteryViewerController();
            controller.Initiate(view, model);
            return controller;
        }

        /// <summary>
        /// Modelの作成
        /// </summary>
        protected override IModel CreateModel()
        {
            BatteryViewerModel model = new BatteryViewerModel();

            return model;
        }
    }
}
