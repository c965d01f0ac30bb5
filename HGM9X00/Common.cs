using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Microsoft.Win32;
using SmartGen;

namespace HGM9X00
{
    /// <summary>The main window's link steps, over the shared state of the library.</summary>
    public class Common : SmartGen.Common
    {
        // Model codes of monitor word 71 (控制器型号) that have a name of their own.
        public static readonly Dictionary<int, string> ModelNames = new Dictionary<int, string>
        {
            { 6110, "HGM6110T" }, { 6120, "HGM6120T" }, { 6111, "HGM6110TD" }, { 6121, "HGM6120TD" }
        };
        // The registry key that lets the cloud platform open this program (a URL protocol).
        public const string CloudKey = @"Software\Classes\HGM9X00";

        /// <summary>Opens Define.COM with the settings' port and baud rate; the stop bits stay as the menu set them.</summary>
        public static void OpenCom()
        {
            try
            {
                if (Define.COM.IsOpen)
                {
                    Define.COM.Close();
                }
                Define.COM.PortName = My.MySettingsProperty.Settings.PortName;
                Define.COM.BaudRate = My.MySettingsProperty.Settings.BaudRate;
                Define.COM.ReadTimeout = 500;
                Define.COM.Open();
                Com_Err = false;
            }
            catch (Exception)
            {
                Com_Err = true;
                ComData_Err = true;
            }
        }

        /// <summary>
        /// Reads the monitor words over the link (serial or cloud) into Define.RealTimeData, with the model
        /// code, version and release date in words 170-175, and names the model. False on failure (over the
        /// cloud, Mod_HTTP.Cloud_RetrunData.errorMsg says why).
        /// </summary>
        public static bool ReadMoudleInfo()
        {
            if (!ReadWriteData(ModAddr, 3, 0, 129, 0))
            {
                return false;
            }
            Array.Copy(RxWords, Define.RealTimeData, 129);
            Define.RealTimeData[170] = RxWords[71];
            Define.RealTimeData[171] = RxWords[50];
            Array.Copy(RxWords, 79, Define.RealTimeData, 173, 3);
            string name;
            Define.CurrentMonitorModuleName = ModelNames.TryGetValue(RxWords[71], out name) ? name : "HGM" + RxWords[71];
            Define.CurrentMonitorModuleVer = "V" + (RxWords[50] / 10.0).ToString("0.0");
            return true;
        }

        /// <summary>Bit N of real-time word W.</summary>
        public static bool BitDataN(int W, int N)
        {
            return ((Define.RealTimeData[W] >> N) & 1) == 1;
        }

        /// <summary>
        /// Writes (when asked) the entry that lets the cloud platform open this program, reads it back and
        /// keeps in Settings.CloudSet whether it points at this program.
        /// </summary>
        public static void QueryRegistry(bool write)
        {
            string command = "\"" + Application.ExecutablePath + "\" \"%1\"";
            try
            {
                if (write)
                {
                    using (RegistryKey key = Registry.CurrentUser.CreateSubKey(CloudKey))
                    {
                        key.SetValue("URL Protocol", "");
                        using (RegistryKey open = key.CreateSubKey(@"shell\open\command"))
                        {
                            open.SetValue("", command);
                        }
                    }
                }
                using (RegistryKey open = Registry.CurrentUser.OpenSubKey(CloudKey + @"\shell\open\command"))
                {
                    My.MySettingsProperty.Settings.CloudSet = open != null && (open.GetValue("") as string) == command;
                }
            }
            catch (Exception)
            {
                My.MySettingsProperty.Settings.CloudSet = false;
            }
            My.MySettingsProperty.Settings.Save();
        }
    }
}
