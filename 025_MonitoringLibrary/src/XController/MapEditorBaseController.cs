/*
 * Base controller for a map editor that holds the main view controller and one Windows Forms view.
 * RepositoryView reads MainController.Model on every access instead of keeping its own copy.
 */
using MonitoringLibrary.XAccess;
using System.Windows.Forms;

namespace MonitoringLibrary.XController
{
    /// <summary>
    /// マップエディタのコントローラの基底クラス
    /// </summary>
    public class MapEditorBaseController
    {
        private Form mView;

        public MapEditorBaseController(MainViewController mainController)
        {
            MainController = mainController;
        }

        /// <summary>
        /// 本体のコントローラ
        /// </summary>
        public MainViewController MainController { get; private set; }

        /// <summary>
        /// エディタが表示する機器のリポジトリ(本体のリポジトリ)
        /// </summary>
        public RepositoryInterface RepositoryView
        {
            get { return MainController.Model.RepositoryInterface; }
        }

        /// <summary>
        /// 運用対象のビュー
        /// </summary>
        public Form View
        {
            get { return mView; }
        }

        public void SetView(Form view)
        {
            mView = view;
        }

        public Form GetView()
        {
            return mView;
        }

        /// <summary>
        /// A view counts as present only when one has been set and it is not disposed.
        /// SetViewDialogResult therefore does nothing before SetView is called or after the form
        /// has been disposed.
        /// </summary>
        public bool IsViewExsist()
        {
            return mView != null && !mView.IsDisposed;
        }

        public void SetViewDialogResult(DialogResult result)
        {
            if (IsViewExsist())
            {
                mView.DialogResult = result;
            }
        }
    }
}
