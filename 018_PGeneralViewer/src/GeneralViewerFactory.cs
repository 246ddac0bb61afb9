/*
 * Wires one viewer instance: it creates the model, creates a controller already initiated with the
 * view and that model, and then hands the controller to both the view and the model through the
 * base-class helpers.
 */
namespace PGeneralViewer
{
    using GENNECTXHelper;

    /// <summary>
    /// GUIアプリケーションのコントローラファクトリクラス
    /// </summary>
    public class GeneralViewerFactory : IFactory
    {
        #region 公開インターフェイス

        /// <summary>
        /// 初期化
        /// </summary>
        /// <param name="view">ビュー参照</param>
        public override void Initialize(IView view)
        {
            // The model is created first because CreateController needs it for Initiate.
            IModel model = CreateModel();
            IController controller = CreateController(view, model);

            AddController2View(controller, view);
            AddController2Model(controller, model);
        }

        #endregion

        #region 非公開インターフェイス

        /// <summary>
        /// コントローラ生成
        /// </summary>
        /// <param name="view">ビュー参照</param>
        /// <param name="model">モデル参照</param>
        /// <returns>コントローラ参照</returns>
        protected override IController CreateController(IView view, IModel model)
        {
            GeneralViewerController ret = new GeneralViewerController();
            // Initiate runs before the controller is returned, so the view and model never receive
            // a controller without its references.
            ret.Initiate(view, model);

            return ret;
        }

        /// <summary>
        /// モデル生成
        /// </summary>
        /// <returns>モデル参照</returns>
        protected override IModel CreateModel()
        {
            GeneralViewerModel ret = new GeneralViewerModel();
            return ret;
        }

        #endregion
    }
}
