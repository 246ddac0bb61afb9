// Namespaces the callers import without using any of their members; each marker type only makes its namespace exist.

namespace BRILAVEL.GENNECT.One.Common.Item
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.Extension
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.Constants
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.View
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.Lan
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.LogInfo.PLogging
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.Model.Info.Order.Body
{
    internal static class NamespaceMarker
    {
    }
}

namespace BRILAVEL.GENNECT.One.Common.Model.Log
{
    internal static class NamespaceMarker
    {
    }
}
