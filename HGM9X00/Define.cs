using System.IO.Ports;
using System.Windows.Forms;

namespace HGM9X00
{
    /// <summary>
    /// State of the main window: the configured model and language, the module info read from the
    /// controller, the model objects, and the HGM9xxx family's own requests.
    /// </summary>
    public static class Define
    {
        // [0] model name, [1] language code: 0 simplified Chinese, 1 English, 2 traditional Chinese.
        public static string[] InitValue = { "HGM6120TD", "0" };
        // Words 0-128 are the monitor words; 170 the model code, 171 the version, 173-175 the release date.
        public static ushort[] RealTimeData = new ushort[176];
        public static SmartGen.Common CurrentContr;
        public static SmartGen.Common CurrentMonitorContr;
        public static string CurrentMonitorModuleName = "";
        public static string CurrentMonitorModuleVer = "";
        public static bool OtherContr;
        public static bool FirstConnect;
        public static bool IfWriteConfig;
        // The HGM9xxx family's page.
        public static Form fr = new Form();
        public static int WorkNum;
        public static int CancelFlag;
        public static SerialPort COM => SmartGen.Common.ComPort;

        public static class ComCmd
        {
            public static bool ReadPLCDebugData;
            public static bool RConfig;
            public static bool WConfig;
            public static bool ReadUcode;
        }
    }
}
