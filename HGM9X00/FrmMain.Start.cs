/*
 * Sets up the main window and the File menu. The constructor keeps MDI pages from sizing
 * themselves. FrmMain_Load copies the saved settings into Define and the shared SmartGen.Common
 * fields, sets the menu texts, positions the address field and resets the link settings through
 * ComCheck. It then creates the controller object for the configured model, builds the tree from
 * it and starts TmrMain, whose ticks act on the flags ComCheck raised. The File menu handlers pass
 * each open, save or convert request to Define.CurrentContr and report failures in a message box.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using SmartGen;

namespace HGM9X00
{
    /// <summary>The main window's start, its link to the models and the File menu.</summary>
    public partial class FrmMain : Form
    {
        public FrmMain()
        {
            InitializeComponent();
            // Mono lays out a maximized page that also sizes itself (AutoSize) without end: the
            // MDI area keeps its pages at the area's size.
            foreach (Control control in Controls)
            {
                if (control is MdiClient)
                {
                    control.ControlAdded += (s, e) => e.Control.AutoSize = false;
                }
            }
        }

        /// <summary>
        /// Takes the three texts in the order simplified Chinese, traditional Chinese, English, as
        /// every Linguister call passes them.
        /// </summary>
        private static string T(string c, string tw, string e)
        {
            return SmartGen.Common.Txt(c, tw, e);
        }

        private void FrmMain_Load(object sender, EventArgs e)
        {
            My.MySettings settings = My.MySettingsProperty.Settings;
            Define.InitValue = new[] { settings.Model, settings.Language };
            // The language setting is parsed as an integer, so a saved value that is not a whole
            // number makes int.Parse throw here.
            SmartGen.Common.Language = (SmartGen.Common._Language)int.Parse(Define.InitValue[1]);
            SmartGen.Common.Frm_MDI = this;
            SmartGen.Common.TopLable = TopLable;
            SmartGen.Common.ProgressBar = ToolStripProgressBar1;
            SmartGen.Common.BtnCancel = TLSBtnCancel;
            tempWarnfr = new FrmWarning();
            Linguister();
            IpAddr1.Text = settings.CloudServer;
            // This runs after Define.InitValue is filled, because the field's position depends on
            // the language code in InitValue[1].
            AdjustIPAddrPosition();
            // ComCheck raises Com_Refresh and ReadContrName, so the first tick of TmrMain reopens
            // the link and reads the module info.
            ComCheck();
            // true selects the configured model in InitValue[0]; at start the monitor object is
            // the same instance as the configuration object.
            SetContrClass(ref Define.CurrentContr, true);
            Define.CurrentMonitorContr = Define.CurrentContr;
            TreeView treeView = TreeView1;
            // LoadTree takes the tree by reference, so TreeView1 is set again from whatever
            // instance comes back.
            Define.CurrentContr.LoadTree(ref treeView);
            TreeView1 = treeView;
            Text = SmartGen.Common.ContrConfigName + "  V" + Application.ProductVersion;
            // The timer starts last, so its first tick already finds a controller object and a
            // built tree.
            TmrMain.Start();
        }

        private void Linguister()
        {
            文件FToolStripMenuItem.Text = T("文件(&F)", "文件(&F)", "&File");
            新建NToolStripMenuItem.Text = T("新建(&N)", "新建(&N)", "&New");
            打开OToolStripMenuItem.Text = T("打开(&O)...", "打開(&O)...", "&Open...");
            保存SToolStripMenuItem.Text = T("保存(&S)...", "保存(&S)...", "&Save...");
            转换ToolStripMenuItem.Text = T("转换旧配置文件...", "轉換舊配置文件...", "Convert Old Configuration...");
            打开dat文件ToolStripMenuItem.Text = T("打开dat文件", "打開dat文件", "Open dat File");
            打印PToolStripMenuItem.Text = T("打印(&P)", "打印(&P)", "&Print");
            退出XToolStripMenuItem.Text = T("退出(&X)", "退出(&X)", "E&xit");
            通讯CToolStripMenuItem.Text = T("通讯(&C)", "通訊(&C)", "&Communication");
            读取配置RToolStripMenuItem.Text = TLSBtn_ReadConfig.Text = T("读取配置(&R)", "讀取配置(&R)", "&Read Configuration");
            写入配置WToolStripMenuItem.Text = TLSBtn_WriteConfig.Text = T("写入配置(&W)", "寫入配置(&W)", "&Write Configuration");
            停止位ToolStripMenuItem.Text = T("停止位", "停止位", "Stop Bits");
            系统工具TToolStripMenuItem.Text = T("系统工具(&T)", "系統工具(&T)", "&Tools");
            帮助HToolStripMenuItem.Text = T("帮助(&H)", "幫助(&H)", "&Help");
            帮助内容ToolStripMenuItem.Text = T("帮助内容", "幫助內容", "Help Contents");
            ContentsToolStripMenuItem.Text = T("允许云平台打开", "允許雲平台打開", "Allow the Cloud Platform to Open");
            TLSBtnCancel.Text = T("取消", "取消", "Cancel");
            ToolStripButton7.Text = T("通讯检测", "通訊檢測", "Link Check");
        }

        /// <summary>The model class of the configured (ifSetContrName) or the detected model.</summary>
        private void SetContrClass(ref SmartGen.Common contr, bool ifSetContrName)
        {
            // Only "HGM6110T" and "HGM6120T" get an HGM6120 object. Any other name, such as
            // "HGM6110TD" or an empty monitor name, gets an HGM6120TD object.
            string name = ifSetContrName ? Define.InitValue[0] : Define.CurrentMonitorModuleName;
            if (name == "HGM6110T" || name == "HGM6120T")
            {
                contr = new HGM6120.HGM6120(name, ifSetContrName);
            }
            else
            {
                contr = new HGM6120TD.HGM6120TD(name, ifSetContrName);
            }
        }

        /// <summary>Takes the link settings (and the address field) again and has the next tick reopen the link and ask to read.</summary>
        private void ComCheck()
        {
            My.MySettings settings = My.MySettingsProperty.Settings;
            SmartGen.Common.ComStyle = settings.ComStyle;
            // The URL is built from the address field's current text, so the field must be filled
            // before this runs, as FrmMain_Load does at startup.
            Mod_HTTP.ServerUrl = "http://" + IpAddr1.Text + ":" + settings.CloudPort;
            Mod_HTTP.ControllerId = settings.ControllerId;
            SmartGen.Common.Com_Refresh = true;
            SmartGen.Common.ReadContrName = true;
            // Clearing FirstConnect lets the tick ask once more whether to read the configuration
            // after the next good connection.
            Define.FirstConnect = false;
        }

        private void TreeView1_AfterSelect(object sender, TreeViewEventArgs e)
        {
            Define.CurrentContr.TreeViewEvents(e);
        }

        private void TLSBtnCancel_Click(object sender, EventArgs e)
        {
            // Only raises the shared flag; the running read or write decides when to stop.
            SmartGen.Common.CancelFlag = true;
        }

        private void 打开OToolStripMenuItem_Click(object sender, EventArgs e)
        {
            using (OpenFileDialog dialog = new OpenFileDialog { Filter = "*.hgm|*.hgm" })
            {
                // Because of the short-circuit, LoadFile runs only when the user picks a file, so
                // cancelling the dialog shows no message.
                if (dialog.ShowDialog() == DialogResult.OK && !Define.CurrentContr.LoadFile(dialog.FileName))
                {
                    Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.读取数据失败), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                }
            }
        }

        private void 保存SToolStripMenuItem_Click(object sender, EventArgs e)
        {
            using (SaveFileDialog dialog = new SaveFileDialog { Filter = "*.hgm|*.hgm", DefaultExt = "hgm" })
            {
                if (dialog.ShowDialog() == DialogResult.OK && !Define.CurrentContr.SaveFile(dialog.FileName))
                {
                    Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.写入数据失败), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                }
            }
        }

        private void 转换ToolStripMenuItem_Click(object sender, EventArgs e)
        {
            using (OpenFileDialog dialog = new OpenFileDialog { Filter = "*.txt|*.txt|*.*|*.*" })
            {
                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    // The whole text file is read here and passed along with its path. Both
                    // success and failure end in a message box.
                    bool done = Define.CurrentContr.ConvertConfigFile(dialog.FileName, File.ReadAllText(dialog.FileName));
                    Interaction.MsgBox(HGM9X00.Common.Info(done ? ParaSet.info_Text.设置成功 : ParaSet.info_Text.写入数据失败), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                }
            }
        }
    }
}
