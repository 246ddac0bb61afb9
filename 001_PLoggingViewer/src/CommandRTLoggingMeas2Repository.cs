/*
 * A real-time logging command that holds the controller through the shared base class. Its Execute
 * body is empty.
 */
using PLoggingViewer.XController;
using PLoggingViewer.XCommands;
using BRILAVEL.GENNECT.One.Common.Constants;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Model.Info.Order.Body;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PLogging.Helper;
using System;
using System.Collections.Generic;

namespace PLoggingViewer
{
    internal class CommandRTLoggingMeas2Repository : CommandRTLoggingCommon, ICommand
    {
        public CommandRTLoggingMeas2Repository(RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController)
        {
            // The base constructor has already stored this same controller, so this assignment
            // leaves the property as it was.
            this.RTLoggingMainController = realTimeLoggingMainController;
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
        }
    }
}
