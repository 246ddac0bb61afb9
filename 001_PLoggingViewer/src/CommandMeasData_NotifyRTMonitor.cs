/*
 * Passes the parameter dictionary it receives straight back through completion, without reading or
 * changing it.
 */
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;
using PLogging.Helper;
using PLoggingViewer.XCommands;
using PLoggingViewer.XController;
using System;
using System.Collections.Generic;

namespace PLoggingViewer
{
    internal class CommandMeasData_NotifyRTMonitor : CommandRTLoggingCommon, ICommand
    {
        public CommandMeasData_NotifyRTMonitor(RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController)
        {
            
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // Completion is invoked directly, so the caller must supply one.
            completion(parameter);
        }
    }
}
