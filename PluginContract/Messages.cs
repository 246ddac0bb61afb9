/*
 * Holds the messages a plug-in run gathers for the host, each with a kind, a title, a text and
 * detail lines, kept in a plain list. The constructors and Set turn null arguments into empty
 * values.
 */
using System.Collections.Generic;

namespace PluginContract
{
    /// <summary>Kind of a plug-in message (several callers spell the same kind differently).</summary>
    public enum EPMessageType
    {
        Information = 0,
        Warning = 1,
        /// <summary>
        /// WARNING and Alert are aliases with the value 1, so they compare equal to Warning, and a
        /// switch can have a case label for only one of the three.
        /// </summary>
        WARNING = Warning,
        Alert = Warning,
        WarningOverwrite = 2,
        Error = 3,
        EPMT_Error = Error,
        MESSAGE_PLUGIN_ERROR = Error,
        EPMT_FolderError = 4,
    }

    /// <summary>One message of a plug-in run, shown to the user by the host.</summary>
    public class PMessagePlugin
    {
        public EPMessageType MessageType { get; set; }
        public string Title { get; set; } = "";
        public string Message { get; set; } = "";
        public List<string> Details { get; set; } = new List<string>();

        public PMessagePlugin() { }

        public PMessagePlugin(EPMessageType _type, string _title, string _message)
        {
            Set(_type, _title, _message);
        }

        public PMessagePlugin(EPMessageType _type, string _title, string _message, List<string> _details)
        {
            Set(_type, _title, _message);
            Details = _details ?? new List<string>();
        }

        /// <summary>
        /// Leaves Details as they were; the four-argument overload replaces them.
        /// </summary>
        public void Set(EPMessageType _type, string _title, string _message)
        {
            MessageType = _type;
            Title = _title ?? "";
            Message = _message ?? "";
        }

        public void Set(EPMessageType _type, string _title, string _message, List<string> _details)
        {
            Set(_type, _title, _message);
            Details = _details ?? new List<string>();
        }

        /// <summary>
        /// Title "Load" and Message "missing" give "Load: missing"; an empty title gives only the
        /// message.
        /// </summary>
        public override string ToString()
        {
            return string.IsNullOrEmpty(Title) ? Message : Title + ": " + Message;
        }
    }

    /// <summary>The messages gathered during one run.</summary>
    public class PMessageCollection : List<PMessagePlugin>
    {
    }
}
