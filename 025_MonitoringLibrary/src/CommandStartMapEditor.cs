/*
 * Opens the map editor as a modal dialog centred on the optional MDI owner. Execute blocks until
 * the dialog closes and is disposed, and then reports completion. When a system manager is given,
 * it receives the dialog's closing, closed and disposed events.
 */
using Brilavel.SmartSite.MainObject;
using MonitoringLibrary.XController;
using MonitoringLibrary.XViews;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace MonitoringLibrary
{
    /// <summary>
    /// マップエディタ(LAN機器とチャンネルの選択)を開く。閉じるまで戻らない。
    /// </summary>
    class CommandStartMapEditor : CommandCommon, ICommand
    {
        public CommandStartMapEditor(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // A missing "systemManager" key throws. A value of the wrong type becomes null, and
            // the editor is then built with null.
            ClassSystemManager systemManager = parameter["systemManager"] as ClassSystemManager;
            // Without "FormMDI", the owner is null and the dialog is shown with no owner.
            Form owner = parameter.ContainsKey("FormMDI") ? parameter["FormMDI"] as Form : null;
            AppGlobalVariable.UpdateOperation("function_map_editor");
            using (MapEditorFunctionFrm frm = new MapEditorFunctionFrm(new MapEditorFunctionController(ViewController, systemManager)))
            {
                if (systemManager != null)
                {
                    // The handlers are attached before ShowDialog, so all three events reach the
                    // system manager. Disposed fires when the using block ends.
                    frm.FormClosing += systemManager.MapEdit_Closing;
                    frm.FormClosed += systemManager.MapEdit_Closed;
                    frm.Disposed += systemManager.MapEdit_Disposed;
                }
                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog(owner);
            }
            // Completion runs only after the dialog has closed and been disposed.
            completion?.Invoke(null);
        }
    }
}
