namespace PluginContract
{
    /// <summary>
    /// A device on a USB virtual COM port, as the host hands it to a plug-in (port, speed, model, firmware version).
    /// </summary>
    public class CommInfoUsb
    {
        public string Com { get; set; }
        public int BaudRate { get; set; }
        public string Model { get; set; }
        public string Version { get; set; }
    }
}
