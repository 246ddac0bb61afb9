/*
 * Handles the closing of the map editor form. For user, MDI-parent or unspecified close reasons it
 * asks Yes/No/Cancel and records the answer in the controller's DlgResult. Cancel keeps the form
 * open, and No lets it close without saving. Yes saves the editor settings while a progress
 * indicator is shown and the form's controls are disabled, and it keeps the form open if the save
 * fails.
 */
using BRILAVEL.GENNECT.Communication;
using MonitoringLibrary.XController;
using MonitoringLibrary.XViews;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace MonitoringLibrary
{
    class CommandExitMapEditor : CommandCommon, ICommand
    {
        public CommandExitMapEditor(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            FormClosingEventArgs e = parameter["e"] as FormClosingEventArgs;
            MapEditorFunctionController parentController = parameter["mapEditorController"] as MapEditorFunctionController;
            // Other close reasons, such as a Windows shutdown or an application exit, pass through
            // without a prompt.
            if (e.CloseReason == CloseReason.UserClosing ||
                    e.CloseReason == CloseReason.MdiFormClosing ||
                    e.CloseReason == CloseReason.None)
            {
                // IsEdited is set to true just before it is tested, so the prompt appears for
                // every listed close reason.
                parentController.IsEdited = true;
                if (parentController.IsEdited == true)
                {
                    DialogResult result =
                    MessageBox.Show(Properties.Resources.Txt_FormClosing,
                        "", MessageBoxButtons.YesNoCancel);

                    switch (result)
                    {
                        case DialogResult.Cancel:
                            parentController.DlgResult = DialogResult.Cancel;
                            e.Cancel = true;
                            break;

                        case DialogResult.No:
                            parentController.DlgResult = DialogResult.No;
                            break;

                        case DialogResult.Yes:
                            parentController.DlgResult = DialogResult.Yes;
                            // The indicator is created for each Yes answer but is shown and closed
                            // only when the view is a MapEditorFunctionFrm.
                            ProgressIndicatorFrm indicatorFrm = new ProgressIndicatorFrm(Properties.Resources.Msg_Info_StopMonitorOnProcess);
                            MapEditorFunctionFrm mappingFrm = parentController?.GetView() as MapEditorFunctionFrm;
                            if (mappingFrm != null)
                            {
                                indicatorFrm.StartPosition = FormStartPosition.CenterParent;
                                indicatorFrm.Show(mappingFrm);
                                mappingFrm.UpdateControlEnability(false);
                            }
                            // The finally block re-enables the controls and closes the indicator
                            // even when the save throws.
                            try
                            {
                                if(!parentController.SaveMapEditorSetting())
                                {
                                    // A failed save keeps the form open so the user can retry or
                                    // choose another option.
                                    e.Cancel = true;
                                }
                            }
                            finally
                            {
                                if (mappingFrm != null)
                                {
                                    mappingFrm.UpdateControlEnability(true);
                                    indicatorFrm.Close();
                                }
                            }
                            break;
                    }
                }
            }
        }
    }
}
