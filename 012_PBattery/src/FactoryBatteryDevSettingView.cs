/*
 * Builds the device-setting form's model first, then a controller initiated with the view and that
 * model. Finally it registers the controller with both the view and the model.
 */
using GENNECTXHelper;

namespace PBattery
{
    /// <summary>
    /// 機器設定フォームの View、Controller、Model 生成クラス
    /// </summary>
    public class FactoryBatteryDevSettingView : IFactory
    {
        public override void Initialize(IView view)
        {
            IModel model = CreateModel();
            IController controller = CreateController(view, model);
            AddController2View(controller, view);
            AddController2Model(controller, model);
        }

        protected override IController CreateController(IView view, IModel model)
        {
            BatteryViewController controller = new BatteryViewController();
            controller.Initiate(view, model);
            return controller;
        }

        protected override IModel CreateModel()
        {
            return new BatteryModel();
        }
    }
}
