// Namespaces of this library that its files and 008 import but that hold no type of their own.
namespace MonitoringLibrary.XCommon
{
}

namespace MonitoringLibrary.XMessage
{
}

namespace MonitoringLibrary.FexXML
{
}
