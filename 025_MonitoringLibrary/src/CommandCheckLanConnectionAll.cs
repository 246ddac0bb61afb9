/*
 * Starts a LAN connection check for the instruments chosen in a map editor. It reads the editor
 * controller, a uuid-to-instrument map and a functionality type from the parameter dictionary,
 * then synchronizes the main repository's LAN part with the editor's repository. It then starts
 * the check animation and registers the selected instruments' model and serial for external
 * communication. Finally it hands the uuids and the caller's completion callback to the LAN
 * updater, which opens the TCP connections.
 */
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;
using System.Linq;

namespace MonitoringLibrary
{
    class CommandCheckLanConnectionAll : CommandCommon, ICommand
    {
        /// <summary>
        /// Replaced on each Execute by the map passed in; only its keys, the LAN uuids, are used in
        /// this class.
        /// </summary>
        private Dictionary<string, string> mMapUuidInstrument;
        public Dictionary<string, string> MapUuidInstrument
        {
            get
            {
                return this.mMapUuidInstrument;
            }
            set
            {
                this.mMapUuidInstrument = value;
            }
        }

        public CommandCheckLanConnectionAll(MainViewController viewController)
            :base(viewController)
        {
            this.mMapUuidInstrument = new Dictionary<string, string>();
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            MapEditorBaseController parentController = parameter["parentController"] as MapEditorBaseController;
            this.mMapUuidInstrument = parameter["mapUuidInstrument"] as Dictionary<string, string>;
            List<string> uuids = this.mMapUuidInstrument == null ? new List<string>() : this.mMapUuidInstrument.Keys.ToList();
            // An unboxing cast, so it throws if the key is missing or holds another type.
            FunctionalityType functionType = (FunctionalityType)parameter["functionType"];
            RepositoryInterface globalInterface = parentController.RepositoryView;
            RepositoryInterface mainInterface = ViewController.Model.RepositoryInterface;
            // Runs before LanRepository is read below, so the feature update and the TCP
            // connections work on the synchronized LAN list.
            mainInterface.Synchronize(EInstInterface.eLan, globalInterface);
            uuids = this.mMapUuidInstrument.Keys.ToList();
            mainInterface.LanUpdator.ExecuteStartCheckConnectionAnimation(uuids);
            if (uuids == null)
            {
                uuids = new List<string>();
            }
            if (CommFeatureManager.Load() is CommFeatureManager result)
            {
                // Registers only the LAN entries whose uuid is selected, each as instrument plus
                // serial. The step is skipped when Load does not return a CommFeatureManager.
                result.Update(CommFeatureType.ExternalCommunication, (from l in mainInterface.LanRepository
                                                                      where uuids.Contains(l.Uuid)
                                                                      select new ModelSerialInfo(l.Instrument, l.Serial)).ToList());
            }
            // The flag is true only for FunctionalityType.Monitor. Completion is forwarded and
            // never called here.
            mainInterface.LanUpdator.ExecuteTcpConnection(uuids, functionType == FunctionalityType.Monitor ? true : false, completion);
        }
    }
}
