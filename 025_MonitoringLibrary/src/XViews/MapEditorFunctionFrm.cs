/*
 * Map editor window that lists the known LAN instruments in a grid. It lets the user search, add
 * one by IP and port, delete one, and check connections, and it shows the channels of connected
 * instruments for ticking. Every command goes through the main controller's Execute, and results
 * come back as events or completions that may arrive off the UI thread, so InvokeOnView marshals
 * them. Grid check boxes and list ticks write straight into the LanInterface objects and the
 * channel repository; mIsFilling keeps refills from echoing into them. Closing runs the exit
 * command.
 */
using BRILAVEL.GENNECT.One.Common.Model;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace MonitoringLibrary.XViews
{
    /// <summary>
    /// マップエディタ: LAN機器の検索・手動追加・削除・接続確認と、監視するチャンネルの選択
    /// </summary>
    public class MapEditorFunctionFrm : Form
    {
        private readonly MapEditorFunctionController mController;
        private readonly DataGridView dgvLan;
        private readonly TextBox txtIp;
        private readonly TextBox txtPort;
        private readonly CheckedListBox clbChannels;
        /// <summary>
        /// Filled by AddButton so UpdateControlEnability can disable every command button together
        /// while a connection check runs.
        /// </summary>
        private readonly List<Control> mCommandControls = new List<Control>();
        /// <summary>
        /// True while FillLan or FillChannels rebuilds a control. The change handlers then return
        /// early, so refills do not overwrite the model.
        /// </summary>
        private bool mIsFilling;

        public MapEditorFunctionFrm(MapEditorFunctionController controller)
        {
            mController = controller;
            mController.SetView(this);

            SuspendLayout();
            Text = Properties.Resources.Txt_Function_Map;
            ClientSize = new Size(720, 480);
            // User row adding is off, so each row comes from FillLan and carries a LanInterface
            // Tag.
            dgvLan = new DataGridView { Location = new Point(12, 12), Size = new Size(696, 200), AllowUserToAddRows = false, RowHeadersVisible = false, SelectionMode = DataGridViewSelectionMode.FullRowSelect };
            dgvLan.Columns.Add(new DataGridViewCheckBoxColumn { Name = "Checked", HeaderText = "", Width = 30 });
            foreach (string name in new[] { "Model", "Serial", "IP", "Port", "State" })
            {
                dgvLan.Columns.Add(new DataGridViewTextBoxColumn { Name = name, HeaderText = name, ReadOnly = true, Width = 128 });
            }
            dgvLan.CellValueChanged += DgvLan_CellValueChanged;
            // Committing as soon as a check box cell turns dirty makes CellValueChanged fire on
            // the click itself, not only when the cell loses focus.
            dgvLan.CurrentCellDirtyStateChanged += (s, e) => dgvLan.CommitEdit(DataGridViewDataErrorContexts.Commit);
            Controls.Add(dgvLan);

            AddButton("Search", new Point(12, 220), (s, e) => Execute(mController.MainController.CommandStartLanScan, new Dictionary<string, object>()));
            Controls.Add(new Label { Text = "IP", Location = new Point(110, 225), AutoSize = true });
            txtIp = new TextBox { Location = new Point(130, 221), Width = 120 };
            Controls.Add(new Label { Text = "Port", Location = new Point(256, 225), AutoSize = true });
            txtPort = new TextBox { Location = new Point(290, 221), Width = 60 };
            Controls.Add(txtIp);
            Controls.Add(txtPort);
            // IP and port are passed as trimmed strings, unparsed.
            AddButton("Add", new Point(356, 220), (s, e) => Execute(mController.MainController.CommandStartLanManualConnection, new Dictionary<string, object> { { "ip", txtIp.Text.Trim() }, { "port", txtPort.Text.Trim() } }));
            // Acts on the rows highlighted in the grid, not on the rows whose check box is ticked.
            AddButton("Delete", new Point(442, 220), (s, e) => Execute(mController.MainController.CommandDeleteManualLan, new Dictionary<string, object> { { "uuids", SelectedUuids() } }));
            AddButton("Connect", new Point(528, 220), (s, e) => StartConnection());

            // CheckOnClick toggles an item with a single click.
            clbChannels = new CheckedListBox { Location = new Point(12, 256), Size = new Size(696, 180), CheckOnClick = true };
            clbChannels.ItemCheck += ClbChannels_ItemCheck;
            Controls.Add(clbChannels);
            AddButton("Close", new Point(628, 444), (s, e) => Close());
            ResumeLayout(false);

            // Removed again in FormClosed, so a closed form no longer refills its grid on
            // repository updates.
            mController.RepositoryView.LanUpdator.LanRepositoryUpdated += LanUpdator_LanRepositoryUpdated;
            // The readiness event may come from another thread, hence InvokeOnView.
            mController.ChannelSelectionReady += (s, e) => InvokeOnView(FillChannels);
            // The FormClosingEventArgs and this map editor controller are handed to the exit
            // command as parameters.
            FormClosing += (s, e) => mController.MainController.Execute(mController.MainController.CommandExitMapEditor, new Dictionary<string, object> { { "e", e }, { "mapEditorController", mController } }, null);
            FormClosed += (s, e) => mController.RepositoryView.LanUpdator.LanRepositoryUpdated -= LanUpdator_LanRepositoryUpdated;
            // The grid is filled once on Load, and again on each LanRepositoryUpdated.
            Load += (s, e) => FillLan();
        }

        /// <summary>
        /// マップエディタのコントローラ
        /// </summary>
        public MapEditorFunctionController MapEditorController
        {
            get { return mController; }
        }

        /// <summary>
        /// 操作できるか
        /// </summary>
        public void UpdateControlEnability(bool isEnabled)
        {
            foreach (Control control in mCommandControls)
            {
                control.Enabled = isEnabled;
            }
            dgvLan.Enabled = isEnabled;
            clbChannels.Enabled = isEnabled;
        }

        private void AddButton(string text, Point location, EventHandler click)
        {
            var button = new Button { Text = text, Location = location, Width = 80 };
            button.Click += click;
            mCommandControls.Add(button);
            Controls.Add(button);
        }

        private void Execute(ICommand command, Dictionary<string, object> parameter, Action<object> completion = null)
        {
            mController.MainController.Execute(command, parameter, completion);
        }

        private List<string> SelectedUuids()
        {
            // Relies on each row's Tag being a LanInterface, as FillLan sets it. With no rows
            // selected the list is empty.
            return dgvLan.SelectedRows.Cast<DataGridViewRow>().Select(r => ((LanInterface)r.Tag).Uuid).ToList();
        }

        /// <summary>
        /// チェックした機器の接続を確認し、接続できた機器のチャンネルを取得する
        /// </summary>
        private void StartConnection()
        {
            // Only non-empty, checked entries with a UUID are sent. An entry without an
            // InstrumentId is labelled "ip:port"; others are labelled "model#serial", for example
            // "X#123". Duplicate UUIDs would make ToDictionary throw.
            Dictionary<string, string> mapUuidInstrument = mController.RepositoryView.LanRepository
                .Where(l => !l.IsEmpty && l.IsChecked && !string.IsNullOrEmpty(l.Uuid))
                .ToDictionary(l => l.Uuid, l => string.IsNullOrEmpty(l.InstrumentId) ? string.Format("{0}:{1}", l.Ip, l.Port) : string.Format("{0}#{1}", l.Instrument, l.Serial));
            var parameter = new Dictionary<string, object>
            {
                { "parentController", mController },
                { "mapUuidInstrument", mapUuidInstrument },
                { "functionType", FunctionalityType.Monitor },
            };
            // Controls stay disabled until the check completes. The completion re-enables them on
            // the UI thread and then runs the finalize command with the same parameter dictionary.
            UpdateControlEnability(false);
            Execute(mController.MainController.CommandCheckLanConnectionAll, parameter, result => InvokeOnView(() =>
            {
                UpdateControlEnability(true);
                Execute(mController.MainController.CommandCheckLanConnectionFinalize, parameter);
            }));
        }

        private void LanUpdator_LanRepositoryUpdated(object sender, LanRepositoryUpdatedEventArgs e)
        {
            InvokeOnView(FillLan);
        }

        private void InvokeOnView(Action action)
        {
            // A callback arriving after the form is disposed is dropped instead of touching its
            // controls.
            if (IsDisposed) return;
            // BeginInvoke queues the work on the UI thread without blocking the caller.
            if (InvokeRequired) BeginInvoke(action);
            else action();
        }

        private void FillLan()
        {
            mIsFilling = true;
            // The grid is rebuilt from scratch; mIsFilling keeps CellValueChanged from writing
            // back during the rebuild.
            dgvLan.Rows.Clear();
            foreach (LanInterface lan in mController.RepositoryView.LanRepository.Where(l => !l.IsEmpty))
            {
                // Cell values follow the column order: check box, Model, Serial, IP, Port, State.
                int index = dgvLan.Rows.Add(lan.IsChecked, lan.Instrument, lan.Serial, lan.Ip, lan.Port, lan.ReadyState.ToString());
                dgvLan.Rows[index].Tag = lan;
            }
            mIsFilling = false;
        }

        private void DgvLan_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Ignores refills, header cells (row index -1) and every column except the check box
            // at index 0.
            if (mIsFilling || e.RowIndex < 0 || e.ColumnIndex != 0) return;
            ((LanInterface)dgvLan.Rows[e.RowIndex].Tag).IsChecked = (bool)dgvLan.Rows[e.RowIndex].Cells[0].Value;
        }

        private void FillChannels()
        {
            mIsFilling = true;
            clbChannels.BeginUpdate();
            clbChannels.Items.Clear();
            // Items follow the repository's order, instrument by instrument. Each item keeps its
            // instrument key so ItemCheck can address the channel.
            foreach (KeyValuePair<string, List<ChannelInfo>> instrument in mController.ChannelRepository.Repository)
            {
                foreach (ChannelInfo channel in instrument.Value)
                {
                    clbChannels.Items.Add(new ChannelItem(instrument.Key, channel), channel.IsChecked);
                }
            }
            // 描画を最後にまとめる(Mono は表示後に追加したチェック済みの最後の項目のチェックを描かない)
            clbChannels.EndUpdate();
            mIsFilling = false;
        }

        private void ClbChannels_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            // ItemCheck fires before the state changes, so e.NewValue is the value written, not
            // the item's current state.
            if (mIsFilling) return;
            ChannelItem item = (ChannelItem)clbChannels.Items[e.Index];
            mController.ChannelRepository.SetCheckState(item.Instrument, item.Channel.Id, e.NewValue == CheckState.Checked);
        }

        /// <summary>
        /// Pairs a channel with its instrument key. ToString gives the text the list shows, the
        /// key, channel id and channel name separated by two spaces.
        /// </summary>
        private class ChannelItem
        {
            public string Instrument;
            public ChannelInfo Channel;

            public ChannelItem(string instrument, ChannelInfo channel)
            {
                Instrument = instrument;
                Channel = channel;
            }

            public override string ToString()
            {
                return string.Format("{0}  {1}  {2}", Instrument, Channel.Id, Channel.Name);
            }
        }
    }
}
