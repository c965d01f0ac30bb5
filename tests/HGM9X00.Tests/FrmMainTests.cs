/*
 * Tests drive the main window through xunit. Start writes the settings and clears the static
 * Define and ComCmd flags, then builds and shows a new FrmMain. Until pumps the message loop while
 * each test waits for status text, recorded dialog messages or other visible results. Link
 * supplies the port name, controller registers and cloud lock, and Dialogs records each message
 * shown and sets the answer every dialog returns. Tests that switch ComStyle or PortName set them
 * back before closing the form.
 */
using System;
using System.IO.Ports;
using System.Windows.Forms;
using Microsoft.Win32;
using VbParts.Tests;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace HGM9X00.Tests
{
    /// <summary>The main window from its start against the controller stand-in: start, link, refused reads and writes, menus, address field.</summary>
    public class FrmMainTests
    {
        /// <summary>
        /// Settings must be written before the form is constructed and shown, because the title and
        /// tree are asserted right after Start returns. Clearing CurrentContr, FirstConnect,
        /// RConfig and WConfig removes what an earlier test left behind. ComStyle starts at 0, and
        /// the cloud test switches it to 4 itself.
        /// </summary>
        private static FrmMain Start(Link link, string model, string language = "0")
        {
            My.MySettings settings = My.MySettingsProperty.Settings;
            settings.Model = model;
            settings.Language = language;
            settings.PortName = link.PortName;
            settings.ComStyle = 0;
            Define.FirstConnect = false;
            Define.CurrentContr = null;
            Define.CurrentMonitorModuleName = "";
            SmartGen.Common.ComCmd.RConfig = false;
            SmartGen.Common.ComCmd.WConfig = false;
            FrmMain form = new FrmMain();
            form.Show();
            return form;
        }

        /// <summary>
        /// Polls on the test thread and calls DoEvents each round so the form's queued UI work can
        /// run. With the default 8000 ms and a 10 ms sleep, that is at most about 800 rounds. The
        /// result is the last call to done, so a condition that turns true at the deadline still
        /// passes.
        /// </summary>
        private static bool Until(Func<bool> done, int ms = 8000)
        {
            DateTime end = DateTime.Now.AddMilliseconds(ms);
            while (!done() && DateTime.Now < end)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
            return done();
        }

        [Fact]
        public void Start_ShowsTheConfiguredModelTreeAndConnects()
        {
            using (Link link = new Link("HGM6120TD"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                FrmMain form = Start(link, "HGM6120TD");
                Assert.StartsWith("HGM6120TD  V", form.Text);
                Assert.Equal("模块配置", form.TreeView1.Nodes[0].Text);
                // The status names the model the controller reports, not the configured one.
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "已连接 - HGM6120TD"));
                Assert.True(form.TLSBtn_ReadConfig.Enabled);
                // The Cancel answer declines this prompt, so no read starts.
                Assert.True(Until(() => d.Seen.Contains("通讯已连接,是否读取配置?")));
                form.Close();
            }
        }

        [Fact]
        public void NoController_ShowsNotConnectedAndDisablesReadWrite()
        {
            using (Link link = new Link("HGM6120TD"))
            using (Dialogs d = new Dialogs())
            {
                // With the controller moved to address 9, the form's requests get no answer and
                // the status stays unconnected. Language "1" gives the English status text and the
                // address field position checked below.
                link.Controller.Address = 9;
                FrmMain form = Start(link, "HGM6120TD", "1");
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "Not connected"));
                Assert.False(form.TLSBtn_WriteConfig.Enabled);
                Assert.Equal(455, form.IpAddr1.Left);
                form.Close();
            }
        }

        [Fact]
        public void ReadConfiguration_SwitchesToTheDetectedTModel()
        {
            using (Link link = new Link("HGM6120T"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                // The controller reports HGM6120T while the setting says HGM6120TD. Reading with
                // an OK answer switches CurrentContr and the title to the T model, and register
                // 1000's value 42 lands in the first BigConfig_1000 item.
                link.Controller.Registers[1000] = 42;
                FrmMain form = Start(link, "HGM6120TD");
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "已连接 - HGM6120T"));
                // The answer changes only after connecting, so the connect prompt is still
                // declined and only the read confirmation is accepted.
                d.Answer = DialogResult.OK;
                form.TLSBtn_ReadConfig.PerformClick();
                Assert.IsType<HGM6120.HGM6120>(Define.CurrentContr);
                Assert.StartsWith("HGM6120T  V", form.Text);
                Assert.True(Until(() => d.Seen.Contains("读取配置完成")));
                Assert.Equal(42, HGM6100N_4G.Define_6100N_4G.BigConfig_1000.ConfigList[0].IndataValue);
                form.Close();
            }
        }

        [Fact]
        public void WriteConfiguration_RefusesAnotherModelAndACancelledWarning()
        {
            using (Link link = new Link("HGM6120T"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                // The controller reports a different model from the setting, so the write is
                // refused with the model-selection message and WConfig stays false.
                FrmMain form = Start(link, "HGM6120TD");
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "已连接 - HGM6120T"));
                form.TLSBtn_WriteConfig.PerformClick();
                Assert.Contains("请选择正确的控制器型号", d.Seen);
                Assert.False(SmartGen.Common.ComCmd.WConfig);
                form.Close();
            }
            using (Link link = new Link("HGM6120TD"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                FrmMain form = Start(link, "HGM6120TD");
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "已连接 - HGM6120TD"));
                // A cancelled warning leaves WConfig false; the next click answers OK and the
                // write runs to its completion message.
                form.TLSBtn_WriteConfig.PerformClick();
                Assert.False(SmartGen.Common.ComCmd.WConfig);
                d.Answer = DialogResult.OK;
                form.TLSBtn_WriteConfig.PerformClick();
                Assert.True(Until(() => d.Seen.Contains("模块配置写入完成")));
                form.Close();
            }
        }

        [Fact]
        public void CloudRead_UsesTheAddressFieldAndOffersToUnlockALockedController()
        {
            using (Link link = new Link("HGM6120TD", true))
            using (Dialogs d = new Dialogs())
            {
                FrmMain form = Start(link, "HGM6120TD");
                // ComStyle 4 and CloudPort are set after Start, and ToolStripButton7 re-checks the
                // link so the new settings and address field take effect.
                My.MySettingsProperty.Settings.ComStyle = 4;
                My.MySettingsProperty.Settings.CloudPort = Link.NextPort;
                form.IpAddr1.Text = "127.0.0.1";
                link.Cloud.LockedBy = "other-pc";
                form.ToolStripButton7.PerformClick();
                form.TLSBtn_ReadConfig.PerformClick();
                // A controller locked by another machine prompts for unlocking before the read.
                // With the Dialogs default answer, the lock ends up cleared.
                Assert.Contains("被其它机器锁定中,是否解锁?", d.Seen);
                Assert.Null(link.Cloud.LockedBy);
                link.Controller.Registers[2000] = 3;
                form.TLSBtn_ReadConfig.PerformClick();
                Assert.True(Until(() => d.Seen.Contains("读取配置完成")));
                Assert.Equal(3, HGM6120TD.Define_6100N_4G.BigConfig_2000.ConfigList[0].IndataValue);
                // A successful read leaves no lock behind.
                Assert.Null(link.Cloud.LockedBy);
                // A different address in the field makes the read fail, showing that the field
                // chooses the cloud host.
                form.IpAddr1.Text = "127.0.0.2";
                form.ToolStripButton7.PerformClick();
                form.TLSBtn_ReadConfig.PerformClick();
                Assert.Contains(d.Seen, s => s.StartsWith("读取数据失败-"));
                // Settings are static, so later tests would otherwise start in cloud mode.
                My.MySettingsProperty.Settings.ComStyle = 0;
                form.Close();
            }
        }

        [Fact]
        public void LinkCheck_ReopensThePortWithTheSettings()
        {
            using (Link link = new Link("HGM6120TD"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                FrmMain form = Start(link, "HGM6120TD");
                // After the port is closed, the link check reopens it from the settings; the bad
                // name leaves it unconnected, and restoring the name reconnects it.
                My.MySettingsProperty.Settings.PortName = "/nonexistent";
                Define.COM.Close();
                form.ToolStripButton7.PerformClick();
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "未连接"));
                My.MySettingsProperty.Settings.PortName = link.PortName;
                form.ToolStripButton7.PerformClick();
                Assert.True(Until(() => form.ToolStripStatusLabel2.Text == "已连接 - HGM6120TD"));
                form.Close();
            }
        }

        [Fact]
        public void Help_OpensTheFileOfTheLanguage()
        {
            // The script writes its first argument into the temp file. The help call is expected
            // to run the program named in MONO_HELP_VIEWER with the help file path. Each run
            // overwrites the file, so the second language's check waits until its own file name
            // replaces the first.
            string seen = System.IO.Path.GetTempFileName();
            string viewer = seen + ".sh";
            System.IO.File.WriteAllText(viewer, "#!/bin/sh\necho \"$1\" > " + seen + "\n");
            System.Diagnostics.Process.Start("chmod", "+x " + viewer).WaitForExit();
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer);
            using (Link link = new Link("HGM6120TD"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                foreach (string language in new[] { "2", "1" })
                {
                    FrmMain form = Start(link, "HGM6120TD", language);
                    form.OpenHelp();
                    // Language "1" expects the US help file and "2" the CN one.
                    Assert.True(Until(() => System.IO.File.ReadAllText(seen).Contains(language == "1" ? "Help_US.chm" : "Help_CN.chm")));
                    form.Close();
                }
            }
        }

        [Fact]
        public void MenusStopBitsNewConfigurationAndCloudPlatform()
        {
            using (Link link = new Link("HGM6120TD"))
            using (Dialogs d = new Dialogs { Answer = DialogResult.Cancel })
            {
                FrmMain form = Start(link, "HGM6120TD");
                // The two stop-bit items are exclusive: item 6 sets Two and unchecks item 5, and
                // item 5 sets One again.
                form.ToolStripMenuItem6.PerformClick();
                Assert.Equal(StopBits.Two, Define.COM.StopBits);
                Assert.True(form.ToolStripMenuItem6.Checked && !form.ToolStripMenuItem5.Checked);
                form.ToolStripMenuItem5.PerformClick();
                Assert.Equal(StopBits.One, Define.COM.StopBits);

                // The OK answer accepts the model switch. The HGM6100N item loads the HGM6120
                // controller with a T title and no Mains node, and the TD item brings the Mains
                // node back.
                d.Answer = DialogResult.OK;
                form.HGM6100NToolStripMenuItem.PerformClick();
                Assert.IsType<HGM6120.HGM6120>(Define.CurrentContr);
                Assert.StartsWith("HGM6120T  V", form.Text);
                Assert.False(form.TreeView1.Nodes[0].Nodes.ContainsKey("Mains"));
                form.HGM6120TDToolStripMenuItem.PerformClick();
                Assert.IsType<HGM6120TD.HGM6120TD>(Define.CurrentContr);
                Assert.True(form.TreeView1.Nodes[0].Nodes.ContainsKey("Mains"));

                // Registering the cloud platform sets CloudSet, shows the success message and
                // writes the running executable into the open command under Common.CloudKey in the
                // current user's registry.
                form.ContentsToolStripMenuItem.PerformClick();
                Assert.True(My.MySettingsProperty.Settings.CloudSet);
                Assert.Contains("设置成功", d.Seen);
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(Common.CloudKey + @"\shell\open\command"))
                {
                    Assert.Contains(Application.ExecutablePath, (string)key.GetValue(""));
                }
                form.Close();
            }
        }
    }
}
