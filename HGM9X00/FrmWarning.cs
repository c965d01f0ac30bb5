using System.Drawing;
using System.Windows.Forms;

namespace HGM9X00
{
    /// <summary>The warning before a configuration write: OK sets Define.IfWriteConfig.</summary>
    public class FrmWarning : Form
    {
        public FrmWarning()
        {
            string[] text =
            {
                "写入配置将改变控制器的参数,请确认机组已停机。是否写入?",
                "Writing the configuration changes the controller's settings. Make sure the genset is stopped. Write now?",
                "寫入配置將改變控制器的參數,請確認機組已停機。是否寫入?"
            };
            Text = Common.Info(ParaSet.info_Text.警告);
            ClientSize = new Size(380, 120);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            Label label = new Label { Text = text[(int)SmartGen.Common.Language], Left = 12, Top = 12, Width = 356, Height = 50 };
            Button ok = new Button { Text = "OK", Left = 190, Top = 80, DialogResult = DialogResult.OK };
            Button cancel = new Button { Text = "Cancel", Left = 280, Top = 80, DialogResult = DialogResult.Cancel };
            ok.Click += (s, e) => Define.IfWriteConfig = true;
            Controls.AddRange(new Control[] { label, ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
        }
    }
}
