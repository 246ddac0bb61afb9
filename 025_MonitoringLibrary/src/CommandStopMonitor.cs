/*
 * Stops logging if it has started, then stops the external-communication feature, and reports
 * completion with null. Each step is skipped when its object is missing.
 */
using BRILAVEL.GENNECT.Communication;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// モニタを停止し、外部通信の使用を解除する
    /// </summary>
    class CommandStopMonitor : CommandCommon, ICommand
    {
        public CommandStopMonitor(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // Logging is stopped only when a controller exists and logging has actually started.
            if (ViewController.RTMainController != null && ViewController.RTMainController.IsLoggingStarted)
            {
                // The saved IsStopInstruments setting decides the argument passed to QMeasStop.
                ViewController.RTMainController.QMeasStop(LoggingSettings.Load().IsStopInstruments);
            }
            // The type pattern skips the stop when Load returns null.
            if (CommFeatureManager.Load() is CommFeatureManager result)
            {
                result.Stop(CommFeatureType.ExternalCommunication);
            }
            completion?.Invoke(null);
        }
    }
}
