using System.Linq;
using System.Windows.Forms;

namespace HGM9X00
{
    /// <summary>An IPv4 address field: four boxes of one number each; Text is "a.b.c.d".</summary>
    public class IpAddr : System.Windows.Forms.UserControl
    {
        private readonly TextBox[] Parts = new TextBox[4];

        public IpAddr()
        {
            for (int i = 0; i < 4; i++)
            {
                Parts[i] = new TextBox { Left = i * 37, Top = 0, Width = 33, MaxLength = 3, TextAlign = HorizontalAlignment.Center };
                Controls.Add(Parts[i]);
            }
        }

        public override string Text
        {
            get { return string.Join(".", Parts.Select(p => p.Text)); }
            set
            {
                string[] v = (value ?? "").Split('.');
                for (int i = 0; i < 4; i++)
                {
                    Parts[i].Text = i < v.Length ? v[i] : "";
                }
            }
        }
    }
}
