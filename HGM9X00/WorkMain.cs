namespace HGM9X00
{
    /// <summary>The HGM9xxx family's polling: no model of that family is in the program, so a step reads the monitor words only.</summary>
    public static class WorkMain
    {
        public static void HGM7200_Main()
        {
            if (SmartGen.Common.ReadWriteData(Common.ModAddr, 3, 0, 125, 0))
            {
                System.Array.Copy(SmartGen.Common.RxWords, Define.RealTimeData, 125);
            }
        }
    }
}
