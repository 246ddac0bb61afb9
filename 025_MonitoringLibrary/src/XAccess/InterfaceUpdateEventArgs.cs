/*
 * Event data that carries a functionality type together with a completion callback taking an
 * object; the constructor sets both, and both stay writable.
 */
using System;
using BRILAVEL.GENNECT.One.Common.Model;

namespace MonitoringLibrary.XAccess
{
    public class InterfaceUpdateEventArgs : EventArgs
    {
        public FunctionalityType FunctionType { get; set; }
        public Action<object> Completion { get; set; }

        public InterfaceUpdateEventArgs(FunctionalityType type, Action<object> completion)
        {
            FunctionType = type;
            Completion = completion;
        }
    }
}
