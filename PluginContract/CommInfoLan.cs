namespace PluginContract
{
    /// <summary>
    /// A device on the LAN, as the host hands it to a plug-in (EPluginInterface.LAN): its address and command port.
    /// </summary>
    public class CommInfoLan
    {
        public string Ip { get; set; }
        public int Port { get; set; }
    }
}
