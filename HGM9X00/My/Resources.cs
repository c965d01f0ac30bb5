using System.Drawing;
using System.Resources;

namespace HGM9X00.My.Resources
{
    /// <summary>The status bar's link images (blank placeholders).</summary>
    internal static class Resources
    {
        private static readonly ResourceManager Manager = new ResourceManager("HGM9X00.Resources", typeof(Resources).Assembly);
        internal static Bitmap 通讯正常 => (Bitmap)Manager.GetObject("通讯正常");
        internal static Bitmap 通讯连接 => (Bitmap)Manager.GetObject("通讯连接");
        internal static Bitmap 通讯故障 => (Bitmap)Manager.GetObject("通讯故障");
    }
}
