namespace PluginContract.Enums
{
    // Callers import this namespace but use none of its members; this type only makes it exist.
    internal static class NamespaceMarker
    {
    }
}
