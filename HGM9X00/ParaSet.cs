namespace HGM9X00
{
    /// <summary>The main window's message keys and their texts (C, TW, E), in the order of the keys.</summary>
    public class ParaSet
    {
        public enum info_Text
        {
            已连接, 通讯已连接是否读取配置, 未连接, 停机报警, 跳闸停机, 跳闸报警2, 跳闸不停机报警, 警告报警,
            是否设置成允许云平台打开iGMP6, 提示, 设置成功, 被其它机器锁定中_是否解锁, 读取数据失败,
            请选择正确的控制器型号, 写入数据失败, 新建, 警告
        }
        public static string[] info_Text_C =
        {
            "已连接", "通讯已连接,是否读取配置?", "未连接", "停机报警", "跳闸停机", "跳闸报警", "跳闸不停机报警", "警告报警",
            "是否设置成允许云平台打开本软件?", "提示", "设置成功", "被其它机器锁定中,是否解锁?", "读取数据失败",
            "请选择正确的控制器型号", "写入数据失败", "新建配置将丢弃当前的配置,是否继续?", "警告"
        };
        public static string[] info_Text_TW =
        {
            "已連接", "通訊已連接,是否讀取配置?", "未連接", "停機報警", "跳閘停機", "跳閘報警", "跳閘不停機報警", "警告報警",
            "是否設置成允許雲平台打開本軟件?", "提示", "設置成功", "被其它機器鎖定中,是否解鎖?", "讀取數據失敗",
            "請選擇正確的控制器型號", "寫入數據失敗", "新建配置將丟棄當前的配置,是否繼續?", "警告"
        };
        public static string[] info_Text_E =
        {
            "Connected", "Connected. Read the configuration?", "Not connected", "Shutdown alarm", "Trip and stop", "Trip alarm", "Trip alarm (no stop)", "Warning",
            "Allow the cloud platform to open this program?", "Prompt", "Done", "Locked by another machine. Unlock it?", "Failed to read data",
            "Please select the right controller model", "Failed to write data", "A new configuration discards the current one. Continue?", "Warning"
        };
    }
}
