using System;

namespace MonitoringLibrary.XAccess
{
    /// <summary>
    /// The event args class for the LanRepository updated event.
    /// </summary>
    public class LanRepositoryUpdatedEventArgs : EventArgs
    {
        /// <summary>
        /// Gets or sets the LAN scan completed event args.
        /// </summary>
        public BRILAVEL.GENNECT.Communication.HLanScanCompletedEventArgs LanScanCompletedEventArg { get; set; }

        /// <summary>
        /// Gets or sets the next actions that must be executed after the UI update.
        /// </summary>
        public NextAction Next { get; set; }

        /// <summary>
        /// Gets or sets the additional parameters required to perform the next processing.
        /// </summary>
        public System.Collections.Generic.Dictionary<string, object> Parameters { get; set; }

        /// <summary>
        /// Gets or sets the target functinality type.
        /// </summary>
        public BRILAVEL.GENNECT.One.Common.Model.FunctionalityType FunctionType { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="LanRepositoryUpdatedEventArgs"/> class.
        /// </summary>
        /// <param name="args">The LAN scan completed event args.</param>
        /// <param name="next">The next actions that must be executed after the UI update.</param>
        /// <param name="parameters">The additional parameters required to perform the next processing.</param>
        /// <param name="functionType">The target functionality type</param>
        public LanRepositoryUpdatedEventArgs(BRILAVEL.GENNECT.Communication.HLanScanCompletedEventArgs args, NextAction next = NextAction.None, System.Collections.Generic.Dictionary<string, object> parameters = null, BRILAVEL.GENNECT.One.Common.Model.FunctionalityType functionType = BRILAVEL.GENNECT.One.Common.Model.FunctionalityType.Input)
        {
            LanScanCompletedEventArg = args;
            Next |= next;
            Parameters = parameters == null ? new System.Collections.Generic.Dictionary<string, object>() : parameters;
            FunctionType = functionType;
        }
    }
}
