using System.Configuration;
using System.Windows.Forms;

namespace HGM9X00.My
{
    /// <summary>
    /// The program's settings, kept in the app's config (appSettings): model and language, the serial port,
    /// the link style (4: cloud), the cloud server's address, port and controller id, and CloudSet.
    /// </summary>
    internal sealed class MySettings
    {
        public static readonly MySettings Default = new MySettings();
        private readonly Configuration config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);

        private string Get(string key, string fallback)
        {
            KeyValueConfigurationElement e = config.AppSettings.Settings[key];
            return e == null ? fallback : e.Value;
        }

        private void Set(string key, object value)
        {
            config.AppSettings.Settings.Remove(key);
            config.AppSettings.Settings.Add(key, value.ToString());
        }

        public string Model { get { return Get("Model", "HGM6120TD"); } set { Set("Model", value); } }
        public string Language { get { return Get("Language", "0"); } set { Set("Language", value); } }
        public string PortName { get { return Get("PortName", "/dev/ttyS0"); } set { Set("PortName", value); } }
        public int BaudRate { get { return int.Parse(Get("BaudRate", "9600")); } set { Set("BaudRate", value); } }
        public int ComStyle { get { return int.Parse(Get("ComStyle", "0")); } set { Set("ComStyle", value); } }
        public string CloudServer { get { return Get("CloudServer", "127.0.0.1"); } set { Set("CloudServer", value); } }
        public int CloudPort { get { return int.Parse(Get("CloudPort", "8880")); } set { Set("CloudPort", value); } }
        public string ControllerId { get { return Get("ControllerId", "1"); } set { Set("ControllerId", value); } }
        public bool CloudSet { get { return bool.Parse(Get("CloudSet", "False")); } set { Set("CloudSet", value); } }

        public void Save()
        {
            config.Save(ConfigurationSaveMode.Modified);
        }
    }

    internal static class MySettingsProperty
    {
        internal static MySettings Settings => MySettings.Default;
    }

    internal static class MyProject
    {
        internal static class Forms
        {
            // The HGM9xxx family's PLC page; that family has no pages here.
            internal static Form m_Frm_PLC;
        }
    }
}
