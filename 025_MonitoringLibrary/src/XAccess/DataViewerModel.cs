/*
 * Data viewer model holding a repository interface tied to the main view controller and a plugin
 * manager whose plugins are initialised at construction. It also merges the device icons exposed
 * by every loaded plugin into one lookup.
 */
using System.Collections.Generic;
using System.Drawing;
using PluginContract;
using MonitoringLibrary.XController;

using GENNECTXHelper;

namespace MonitoringLibrary.XAccess {
	public class DataViewerModel : IModel {
		IController mController;
        PluginManager mPluginManager;

		RepositoryInterface mRepositoryInterface;

		public DataViewerModel() {
			this.mRepositoryInterface = new RepositoryInterface();
			this.mPluginManager = new PluginManager();
            this.mPluginManager.InitUpdatePlugins();
		}

		public DataViewerModel(IController controller) {
			this.mController = controller;
			this.mRepositoryInterface = new RepositoryInterface((MainViewController)controller);
			this.mPluginManager = new PluginManager();
			this.mPluginManager.InitUpdatePlugins();
		}

		public RepositoryInterface RepositoryInterface {
			get {
				return this.mRepositoryInterface;
			}
		}

        public PluginManager PluginManager {
			get {
				return this.mPluginManager;
			}
		}

        /// <summary>
        /// The controller must be a MainViewController or the cast throws; only the repository
        /// interface is replaced and the plugin manager is kept.
        /// </summary>
        public void AddController(IController controller) {
			this.mController = controller;
			this.mRepositoryInterface = new RepositoryInterface((MainViewController)controller);
		}

        /// <summary>
        /// Keys are device names; a later plugin overwrites an earlier one for the same name, and
        /// null icons are skipped.
        /// </summary>
        public Dictionary<string, Icon> GetMapModelDeviceIcon() {
            Dictionary<string, Icon> retMap = new Dictionary<string, Icon>();
            if (this.PluginManager != null) {
                foreach (var item in this.PluginManager.mPdefinePlugins) {
                    foreach (var kv in item.Value.MapDeviceNameIcon) {
                        if (kv.Value != null) {
                            retMap[kv.Key] = kv.Value;
                        }
                    }
                }
            }
            return retMap;
        }
	}
}
