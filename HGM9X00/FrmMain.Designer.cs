using System.Drawing;
using System.Windows.Forms;

namespace HGM9X00
{
    public partial class FrmMain
    {
        private System.ComponentModel.IContainer components;
        internal MenuStrip MenuStrip1;
        internal ToolStripMenuItem 文件FToolStripMenuItem;
        internal ToolStripMenuItem 新建NToolStripMenuItem;
        internal ToolStripMenuItem HGM6100NToolStripMenuItem;
        internal ToolStripMenuItem HGM6120TDToolStripMenuItem;
        internal ToolStripMenuItem 打开OToolStripMenuItem;
        internal ToolStripMenuItem 保存SToolStripMenuItem;
        internal ToolStripMenuItem 转换ToolStripMenuItem;
        internal ToolStripMenuItem 打开dat文件ToolStripMenuItem;
        internal ToolStripMenuItem 打印PToolStripMenuItem;
        internal ToolStripMenuItem 退出XToolStripMenuItem;
        internal ToolStripMenuItem 通讯CToolStripMenuItem;
        internal ToolStripMenuItem 读取配置RToolStripMenuItem;
        internal ToolStripMenuItem 写入配置WToolStripMenuItem;
        internal ToolStripMenuItem 停止位ToolStripMenuItem;
        internal ToolStripMenuItem ToolStripMenuItem5;
        internal ToolStripMenuItem ToolStripMenuItem6;
        internal ToolStripMenuItem 系统工具TToolStripMenuItem;
        internal ToolStripMenuItem 帮助HToolStripMenuItem;
        internal ToolStripMenuItem 帮助内容ToolStripMenuItem;
        internal ToolStripMenuItem ContentsToolStripMenuItem;
        internal ToolStrip ToolStrip1;
        internal ToolStripButton TLSBtn_ReadConfig;
        internal ToolStripButton TLSBtn_WriteConfig;
        internal ToolStripButton TLSBtnCancel;
        internal ToolStripButton ToolStripButton7;
        internal ToolStripLabel ToolStripLabel4;
        internal ToolStripTextBox ToolStripTextBox4;
        internal IpAddr IpAddr1;
        internal StatusStrip StatusStrip1;
        internal ToolStripStatusLabel ToolStripStatusLabel2;
        internal ToolStripProgressBar ToolStripProgressBar1;
        internal ToolStripStatusLabel ToolStripStatusLabel4;
        internal ToolStripProgressBar ToolStripProgressBar2;
        internal ToolStripStatusLabel ToolStripStatusLabel6;
        internal TreeView TreeView1;
        internal Label TopLable;
        internal Timer TmrMain;
        private int sumCount;
        private System.Timers.Timer _TimerLoop;
        private bool TimerLoop_Flag;
        private Form tempWarnfr;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            MenuStrip1 = new MenuStrip();
            文件FToolStripMenuItem = new ToolStripMenuItem();
            新建NToolStripMenuItem = new ToolStripMenuItem();
            HGM6100NToolStripMenuItem = new ToolStripMenuItem("HGM6120T");
            HGM6120TDToolStripMenuItem = new ToolStripMenuItem("HGM6120TD");
            打开OToolStripMenuItem = new ToolStripMenuItem();
            保存SToolStripMenuItem = new ToolStripMenuItem();
            转换ToolStripMenuItem = new ToolStripMenuItem();
            打开dat文件ToolStripMenuItem = new ToolStripMenuItem { Visible = false };
            打印PToolStripMenuItem = new ToolStripMenuItem { Visible = false };
            退出XToolStripMenuItem = new ToolStripMenuItem();
            通讯CToolStripMenuItem = new ToolStripMenuItem();
            读取配置RToolStripMenuItem = new ToolStripMenuItem();
            写入配置WToolStripMenuItem = new ToolStripMenuItem();
            停止位ToolStripMenuItem = new ToolStripMenuItem();
            ToolStripMenuItem5 = new ToolStripMenuItem("1") { Checked = true };
            ToolStripMenuItem6 = new ToolStripMenuItem("2");
            系统工具TToolStripMenuItem = new ToolStripMenuItem { Visible = false };
            帮助HToolStripMenuItem = new ToolStripMenuItem();
            帮助内容ToolStripMenuItem = new ToolStripMenuItem();
            ContentsToolStripMenuItem = new ToolStripMenuItem();
            ToolStrip1 = new ToolStrip();
            TLSBtn_ReadConfig = new ToolStripButton();
            TLSBtn_WriteConfig = new ToolStripButton();
            TLSBtnCancel = new ToolStripButton { Visible = false };
            ToolStripButton7 = new ToolStripButton();
            ToolStripLabel4 = new ToolStripLabel { Visible = false };
            ToolStripTextBox4 = new ToolStripTextBox { Visible = false };
            IpAddr1 = new IpAddr();
            StatusStrip1 = new StatusStrip();
            ToolStripStatusLabel2 = new ToolStripStatusLabel { Tag = 0, ImageAlign = ContentAlignment.MiddleLeft };
            ToolStripProgressBar1 = new ToolStripProgressBar { Visible = false };
            ToolStripStatusLabel4 = new ToolStripStatusLabel { Visible = false };
            ToolStripProgressBar2 = new ToolStripProgressBar { Visible = false };
            ToolStripStatusLabel6 = new ToolStripStatusLabel { Visible = false };
            TreeView1 = new TreeView();
            TopLable = new Label();
            TmrMain = new Timer(components);

            MenuStrip1.Items.AddRange(new ToolStripItem[] { 文件FToolStripMenuItem, 通讯CToolStripMenuItem, 系统工具TToolStripMenuItem, 帮助HToolStripMenuItem });
            文件FToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { 新建NToolStripMenuItem, 打开OToolStripMenuItem, 保存SToolStripMenuItem, 转换ToolStripMenuItem, 打开dat文件ToolStripMenuItem, 打印PToolStripMenuItem, 退出XToolStripMenuItem });
            新建NToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { HGM6100NToolStripMenuItem, HGM6120TDToolStripMenuItem });
            通讯CToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { 读取配置RToolStripMenuItem, 写入配置WToolStripMenuItem, 停止位ToolStripMenuItem });
            停止位ToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { ToolStripMenuItem5, ToolStripMenuItem6 });
            帮助HToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { 帮助内容ToolStripMenuItem, ContentsToolStripMenuItem });
            ToolStrip1.Items.AddRange(new ToolStripItem[] { TLSBtn_ReadConfig, TLSBtn_WriteConfig, TLSBtnCancel, ToolStripButton7, ToolStripLabel4, ToolStripTextBox4 });
            ToolStrip1.Padding = new Padding(0, 0, 0, 2);
            StatusStrip1.Items.AddRange(new ToolStripItem[] { ToolStripStatusLabel2, ToolStripProgressBar1, ToolStripStatusLabel4, ToolStripProgressBar2, ToolStripStatusLabel6 });
            TreeView1.Dock = DockStyle.Left;
            TreeView1.Width = 220;
            TreeView1.HideSelection = false;
            TopLable.Dock = DockStyle.Top;
            TopLable.Height = 24;
            TopLable.TextAlign = ContentAlignment.MiddleLeft;
            TopLable.Font = new Font(Font.FontFamily, 11f, FontStyle.Bold);
            IpAddr1.Size = new Size(150, 22);
            TmrMain.Interval = 100;

            HGM6100NToolStripMenuItem.Click += HGM6100NToolStripMenuItem_Click;
            HGM6120TDToolStripMenuItem.Click += HGM6120TDToolStripMenuItem_Click;
            打开OToolStripMenuItem.Click += 打开OToolStripMenuItem_Click;
            保存SToolStripMenuItem.Click += 保存SToolStripMenuItem_Click;
            转换ToolStripMenuItem.Click += 转换ToolStripMenuItem_Click;
            退出XToolStripMenuItem.Click += (s, e) => Close();
            读取配置RToolStripMenuItem.Click += TLSBtn_ReadConfig_Click;
            写入配置WToolStripMenuItem.Click += ToolStripButton8_Click;
            ToolStripMenuItem5.Click += ToolStripMenuItem5_Click;
            ToolStripMenuItem6.Click += ToolStripMenuItem6_Click;
            帮助内容ToolStripMenuItem.Click += (s, e) => OpenHelp();
            ContentsToolStripMenuItem.Click += ContentsToolStripMenuItem_Click;
            TLSBtn_ReadConfig.Click += TLSBtn_ReadConfig_Click;
            TLSBtn_WriteConfig.Click += ToolStripButton8_Click;
            TLSBtnCancel.Click += TLSBtnCancel_Click;
            ToolStripButton7.Click += ToolStripButton7_Click;
            IpAddr1.Load += IpAddr1_Load;
            TreeView1.AfterSelect += TreeView1_AfterSelect;
            TmrMain.Tick += TmrMain_Tick;
            Load += FrmMain_Load;

            ClientSize = new Size(1024, 700);
            IsMdiContainer = true;
            MainMenuStrip = MenuStrip1;
            Controls.Add(TopLable);
            Controls.Add(TreeView1);
            Controls.Add(StatusStrip1);
            Controls.Add(ToolStrip1);
            Controls.Add(MenuStrip1);
            Controls.Add(IpAddr1);
            IpAddr1.BringToFront();
            StartPosition = FormStartPosition.CenterScreen;
        }
    }
}
