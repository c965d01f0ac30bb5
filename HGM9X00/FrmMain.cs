/*
 * Drives the main window's communication loop and its read-configuration and write-configuration
 * commands. TmrMain_Tick stops its timer and runs one pass: it reopens the port on request, reads
 * module info, steps the active controller object's Main_Cycle, and updates the status strip,
 * alarm label and command buttons. The finally block then restarts the timer. The read and write
 * handlers check the connected model against fixed model lists and ask for confirmation. They then
 * set request flags such as RConfig, WConfig and WorkNum in the static Common and Define state,
 * which the timer pass checks over the Ethernet link. That static state also carries the model
 * name, real-time data words and error flags between the handlers and each tick.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SmartGen;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace HGM9X00
{
    public partial class FrmMain : Form
    {
        /// <summary>
        /// Runs one polling pass. Any exception is swallowed, and the timer is still restarted, so
        /// a failing pass only skips that tick's remaining work.
        /// </summary>
        private void TmrMain_Tick(object sender, EventArgs e)
        {
            try
            {
                // Stopping first means a pass that shows a modal MsgBox or runs long cannot
                // overlap the next tick. The finally block restarts the timer only after the pass
                // returns.
                this.TmrMain.Stop();
                // Over the Ethernet client link the tick does no polling of its own. It only
                // drives the current controller's cycle while a configuration read or write is
                // requested. Both flags are evaluated with a non-short-circuit |.
                if (Common.ComStyle == (int)Common.pParaEnum.ETHERNET_CLIENT_MODBUS_RTU)
                {
                    this.ToolStripStatusLabel6.Visible = false;
                    if ((Common.ComCmd.RConfig) | (Common.ComCmd.WConfig))
                    {
                        Define.CurrentContr.Main_Cycle();
                    }
                }
                else if (!Common.warnFrmShow)
                {
                    // Everything below runs only while warnFrmShow is false. Otherwise the tick
                    // does nothing but restart the timer.
                    int ticksBetweenReads;
                    // Com_Refresh is a one-shot request. It is cleared before OpenCom, so the port
                    // is reopened once per request.
                    if (Common.Com_Refresh)
                    {
                        Common.Com_Refresh = false;
                        HGM9X00.Common.OpenCom();
                    }
                    // While a communication error is flagged or a name read is requested, module
                    // info is read on every tick instead of on the throttled schedule below.
                    // ReadContrName is cleared only when WriteJZData is 0, so while WriteJZData is
                    // nonzero the request stays pending and the read repeats each tick.
                    if (Common.ComData_Err | Common.ReadContrName)
                    {
                        if (Common.ComCmd.WriteJZData == 0)
                        {
                            Common.ReadContrName = false;
                        }
                        if (HGM9X00.Common.ReadMoudleInfo())
                        {
                            Define.OtherContr = true;
                        }
                        else
                        {
                            Define.OtherContr = false;
                        }
                    }
                    else
                    {
                        // With ReadMonitorData set, the gap between module-info reads is short.
                        // With 80, the same counting gives a read on every 82nd tick.
                        if (Common.ComCmd.ReadMonitorData)
                        {
                            ticksBetweenReads = 10;
                        }
                        else
                        {
                            ticksBetweenReads = 80;
                        }
                        // sumCount counts up to ticksBetweenReads + 1 before it resets, so with 10 the
                        // module info is read on every 12th tick. The checked increment would
                        // throw on overflow, and the catch below would swallow it, but the reset
                        // here keeps the count small.
                        if (this.sumCount > ticksBetweenReads)
                        {
                            this.sumCount = 0;
                            if (HGM9X00.Common.ReadMoudleInfo())
                            {
                                Define.OtherContr = true;
                            }
                            else
                            {
                                Define.OtherContr = false;
                            }
                        }
                        else
                        {
                            checked
                            {
                                this.sumCount++;
                            }
                        }
                    }
                    Define.OtherContr = true;
                    if (Define.OtherContr)
                    {
                        // The next tick's interval depends on the link type: 200 ms for the
                        // Ethernet client style, 100 ms otherwise.
                        if (Common.ComStyle == (int)Common.pParaEnum.ETHERNET_CLIENT_MODBUS_RTU)
                        {
                            this.TmrMain.Interval = 200;
                        }
                        else
                        {
                            this.TmrMain.Interval = 100;
                        }
                        // On the first pass CurrentContr is built by SetContrClass with true, and
                        // no Main_Cycle runs on that tick; cycling starts on the next one.
                        if (Define.CurrentContr == null)
                        {
                            SetContrClass(ref Define.CurrentContr, true);
                        }
                        else if (Operators.CompareString(Common.ContrConfigName, Define.CurrentMonitorModuleName, false) != 0)
                        {
                            // The configured name differs from the monitored module here, so
                            // cycles go to CurrentMonitorContr instead. That object is rebuilt
                            // with SetContrClass(false) only when its ContrMonitorName no longer
                            // matches, so it is reused across ticks while the same module stays
                            // connected.
                            if (Operators.CompareString(Define.CurrentMonitorContr.ContrMonitorName, Define.CurrentMonitorModuleName, false) != 0)
                            {
                                SetContrClass(ref Define.CurrentMonitorContr, false);
                            }
                            Define.CurrentMonitorContr.Main_Cycle();
                        }
                        else
                        {
                            Define.CurrentContr.Main_Cycle();
                        }
                        // A good link shows the connected icon with the monitored module name and
                        // enables both toolbar buttons and both menu items for reading and writing
                        // configuration.
                        if (!Common.ComData_Err)
                        {
                            this.ToolStripStatusLabel2.Image = My.Resources.Resources.通讯正常;
                            this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - " + Define.CurrentMonitorModuleName;
                            this.TLSBtn_WriteConfig.Enabled = true;
                            this.TLSBtn_ReadConfig.Enabled = true;
                            this.写入配置WToolStripMenuItem.Enabled = true;
                            this.读取配置RToolStripMenuItem.Enabled = true;
                            // FirstConnect is set before the MsgBox, so the prompt appears once
                            // until something clears the flag. Because the timer is stopped during
                            // the pass, no tick runs while the box is open. The read handler is
                            // called directly with null sender and args, which it does not use.
                            if (!Define.FirstConnect)
                            {
                                Define.FirstConnect = true;
                                if (Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.通讯已连接是否读取配置), MsgBoxStyle.OkCancel | MsgBoxStyle.Information, null) == MsgBoxResult.Ok)
                                {
                                    this.TLSBtn_ReadConfig_Click(null, null);
                                }
                            }
                        }
                        else
                        {
                            // The Tag toggles between 1 and 0 on each erroring tick, so the icon
                            // alternates between the connection and fault images and blinks. Any
                            // Tag other than 1 gives the fault image and sets Tag to 1.
                            this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.未连接);
                            if (Operators.ConditionalCompareObjectEqual(this.ToolStripStatusLabel2.Tag, 1, false))
                            {
                                this.ToolStripStatusLabel2.Image = My.Resources.Resources.通讯连接;
                                this.ToolStripStatusLabel2.Tag = 0;
                            }
                            else
                            {
                                this.ToolStripStatusLabel2.Image = My.Resources.Resources.通讯故障;
                                this.ToolStripStatusLabel2.Tag = 1;
                            }
                            this.TLSBtn_WriteConfig.Enabled = false;
                            this.TLSBtn_ReadConfig.Enabled = false;
                            this.写入配置WToolStripMenuItem.Enabled = false;
                            this.读取配置RToolStripMenuItem.Enabled = false;
                        }
                    }
                    else
                    {
                        // This branch takes the model from real-time word 170. Four codes map to
                        // fixed names, and any other code becomes "HGM" plus the number, so 9510
                        // gives "HGM9510".
                        Common.AlarmType = Common._AlarmType.AlarmType_8;
                        if(Define.RealTimeData[170] == 9311)
                        {
                            Define.CurrentMonitorModuleName = "HGM9310MPU(CAN)";
                        }
                        else if (Define.RealTimeData[170] == 9321)
                        {
                            Define.CurrentMonitorModuleName = "HGM9320MPU(CAN)";
                        }
                        else if (Define.RealTimeData[170] == 2596)
                        {
                            Define.CurrentMonitorModuleName = "AIN24";
                        }
                        else if (Define.RealTimeData[170] == 10788)
                        {
                            Define.CurrentMonitorModuleName = "AIN24-S02";
                        }
                        else
                        {
                            Define.CurrentMonitorModuleName = "HGM" + Conversions.ToString(Define.RealTimeData[170]);
                        }

                        // Word 171 holds the version in tenths, always shown with one decimal: 12
                        // gives "V1.2" and 10 gives "V1.0".
                        Define.CurrentMonitorModuleVer = ("V" + (Define.RealTimeData[171] / 10.0).ToString("0.0"));
                        // The error flags are checked right after HGM7200_Main, so the status
                        // shown reflects that call's pass.
                        WorkMain.HGM7200_Main();
                        if ((Common.ComData_Err | Common.Com_Err))
                        {
                            // On error the poll slows to 500 ms, the config commands are disabled,
                            // the icon blinks as above, and the progress bars, cancel button and
                            // extra labels are hidden.
                            this.TmrMain.Interval = 500;
                            this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.未连接);
                            this.TLSBtn_ReadConfig.Enabled = false;
                            this.TLSBtn_WriteConfig.Enabled = false;
                            this.写入配置WToolStripMenuItem.Enabled = false;
                            this.读取配置RToolStripMenuItem.Enabled = false;
                            if (Operators.ConditionalCompareObjectEqual(this.ToolStripStatusLabel2.Tag, 1, false))
                            {
                                this.ToolStripStatusLabel2.Image = My.Resources.Resources.通讯连接;
                                this.ToolStripStatusLabel2.Tag = 0;
                            }
                            else
                            {
                                this.ToolStripStatusLabel2.Image = My.Resources.Resources.通讯故障;
                                this.ToolStripStatusLabel2.Tag = 1;
                            }
                            this.ToolStripProgressBar1.Visible = false;
                            this.TLSBtnCancel.Visible = false;
                            this.ToolStripStatusLabel6.Visible = false;
                            this.ToolStripStatusLabel4.Visible = false;
                            this.ToolStripProgressBar2.Visible = false;
                        }
                        else
                        {
                            // The fastest poll, 20 ms, applies only when the PLC form is the
                            // active form Define.fr and PLC debug data is being read. Otherwise
                            // the interval is 100 ms over Ethernet and 50 ms for other links.
                            if (My.MyProject.Forms.m_Frm_PLC == Define.fr)
                            {
                                this.TmrMain.Interval = (Define.ComCmd.ReadPLCDebugData ? 20 : 100);
                            }
                            else if (Common.ComStyle == (int)Common.pParaEnum.ETHERNET_CLIENT_MODBUS_RTU)
                            {
                                this.TmrMain.Interval = 100;
                            }
                            else
                            {
                                this.TmrMain.Interval = 50;
                            }
                            // The status text repeats the model-name mapping above and
                            // additionally shows code 3585 as "E01".
                            if (Define.RealTimeData[170] == 9311)
                            {
                                this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - HGM9310MPU(CAN)";
                            }
                            else if(Define.RealTimeData[170] == 9321)
                            {
                                this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - HGM9320MPU(CAN)";
                            }
                            else if(Define.RealTimeData[170] == 2596)
                            {
                                this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - AIN24";
                            }
                            else if(Define.RealTimeData[170] == 10788)
                            {
                                this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - AIN24-S02";
                            }
                            else if(Define.RealTimeData[170] == 3585)
                            {
                                this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - E01";
                            }
                            else
                            {
                                // Code 7200 flags a data error and returns at once. The icon and
                                // buttons are left as they were, the ReadUnicode step at the end
                                // is skipped on this tick, and the finally block still restarts
                                // the timer.
                                if(Define.RealTimeData[170] == 7200)
                                {
                                    Common.ComData_Err = true;
                                    return;
                                }
                                this.ToolStripStatusLabel2.Text = HGM9X00.Common.Info(ParaSet.info_Text.已连接) + " - HGM" + Conversions.ToString(Define.RealTimeData[170]);
                            }
                            this.ToolStripStatusLabel2.Image = My.Resources.Resources.通讯正常;
                            this.TLSBtn_ReadConfig.Enabled = true;
                            this.读取配置RToolStripMenuItem.Enabled = true;
                            // Writing is disabled while the active form is Frm_实时1 or Frm_实时;
                            // reading stays enabled.
                            if ((Operators.CompareString(Define.fr.Name, "Frm_实时1", false) == 0) | (Operators.CompareString(Define.fr.Name, "Frm_实时", false) == 0))
                            {
                                this.TLSBtn_WriteConfig.Enabled = false;
                                this.写入配置WToolStripMenuItem.Enabled = false;
                            }
                            else
                            {
                                this.TLSBtn_WriteConfig.Enabled = true;
                                this.写入配置WToolStripMenuItem.Enabled = true;
                            }
                            // The alarm bits are tested in the order 1, 3, 4, 2, and the first
                            // true one sets the label. That gives white on red, white on purple,
                            // white on olive, or black on yellow. For example, with bits 2 and 4
                            // both set the label is olive. With none set, the label is cleared and
                            // hidden.
                            if (HGM9X00.Common.BitDataN(0, 1))
                            {
                                this.ToolStripStatusLabel6.Visible = true;
                                this.ToolStripStatusLabel6.Text = HGM9X00.Common.Info(ParaSet.info_Text.停机报警);
                                this.ToolStripStatusLabel6.ForeColor = Color.White;
                                this.ToolStripStatusLabel6.BackColor = Color.Red;
                            }
                            else if (HGM9X00.Common.BitDataN(0, 3))
                            {
                                this.ToolStripStatusLabel6.Visible = true;
                                this.ToolStripStatusLabel6.Text = HGM9X00.Common.Info(ParaSet.info_Text.跳闸停机);
                                this.ToolStripStatusLabel6.ForeColor = Color.White;
                                this.ToolStripStatusLabel6.BackColor = Color.Purple;
                            }
                            else if (HGM9X00.Common.BitDataN(0, 4))
                            {
                                this.ToolStripStatusLabel6.Visible = true;
                                // The text choice compares the configured model InitValue[0], not
                                // the monitored name.
                                if(Operators.CompareString(Define.InitValue[0], "HGM9580", false) == 0)
                                {
                                    this.ToolStripStatusLabel6.Text = HGM9X00.Common.Info(ParaSet.info_Text.跳闸报警2);
                                }
                                else
                                {
                                    this.ToolStripStatusLabel6.Text = HGM9X00.Common.Info(ParaSet.info_Text.跳闸不停机报警);
                                }
                                this.ToolStripStatusLabel6.ForeColor = Color.White;
                                this.ToolStripStatusLabel6.BackColor = Color.Olive;
                            }
                            else if (HGM9X00.Common.BitDataN(0, 2))
                            {
                                this.ToolStripStatusLabel6.Visible = true;
                                this.ToolStripStatusLabel6.Text = HGM9X00.Common.Info(ParaSet.info_Text.警告报警);
                                this.ToolStripStatusLabel6.ForeColor = Color.Black;
                                this.ToolStripStatusLabel6.BackColor = Color.Yellow;
                            }
                            else
                            {
                                this.ToolStripStatusLabel6.Text = "";
                                this.ToolStripStatusLabel6.Visible = false;
                            }
                            // This first-connection prompt also needs a nonzero model code and no
                            // pending ReadUcode. On OK it sets RConfig with WorkNum 5, the same
                            // pair the read handler sets for the 9xxx models, instead of calling
                            // the handler.
                            if((!Define.FirstConnect) & (Define.RealTimeData[170] > 0)&(!Define.ComCmd.ReadUcode))
                            {
                                Define.FirstConnect = true;
                                if (Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.通讯已连接是否读取配置), MsgBoxStyle.OkCancel | MsgBoxStyle.Information, null) == MsgBoxResult.Ok)
                                {
                                    Define.ComCmd.RConfig = true;
                                    Define.WorkNum = 5;
                                }
                            }
                        }
                    }
                    // After either branch, a data error sets ReadUnicode for the following passes.
                    if (Common.ComData_Err)
                    {
                        Common.ComCmd.ReadUnicode = true;
                    }
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                this.TmrMain.Start();
            }
        }

        /// <summary>
        /// Asks for confirmation before calling QueryRegistry(true). The success message appears
        /// only if the CloudSet setting is true afterwards; otherwise nothing is shown.
        /// </summary>
        private void ContentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if(Interaction.MsgBox(Common.Info(ParaSet.info_Text.是否设置成允许云平台打开iGMP6), MsgBoxStyle.OkCancel | MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示)) == MsgBoxResult.Ok)
            {
                Common.QueryRegistry(true);
                if (HGM9X00.My.MySettingsProperty.Settings.CloudSet)
                {
                    Interaction.MsgBox(Common.Info(ParaSet.info_Text.设置成功), MsgBoxStyle.Information, Common.Info(ParaSet.info_Text.提示));
                }
                
            }
        }

        public void OpenHelp()
        {
            string filePath = "";
            if(Conversions.ToDouble(Define.InitValue[1]) == 0)
            {
                filePath = Application.StartupPath + "\\Help_CN.chm";
            }
            else if (Conversions.ToDouble(Define.InitValue[1]) == 2)
            {
                filePath = Application.StartupPath + "\\Help_CN.chm";
            }
            else if (Conversions.ToDouble(Define.InitValue[1]) == 1)
            {
                filePath = Application.StartupPath + "\\Help_US.chm";
            }
            else
            {
                filePath = Application.StartupPath + "\\Help_US.chm";
            }
            Help.ShowHelp(this,filePath);
        }

        /// <summary>
        /// A read already pending (RConfig set) makes the click do nothing. The same guard lets the
        /// first-connection prompt call this handler safely.
        /// </summary>
        private void TLSBtn_ReadConfig_Click(object sender, EventArgs e)
        {
            string configuredModel = "";
            if (Common.ComCmd.RConfig)
            {
                return;
            }
            if(Common.ComStyle == (int)Common.pParaEnum.ETHERNET_CLIENT_MODBUS_RTU)
            {
                // Over Ethernet, the start time is stamped into Mod_HTTP.StartTicks, and a pending
                // write also blocks the read.
                Mod_HTTP.StartTicks = DateAndTime.Now.Ticks;
                if (Common.ComCmd.WConfig)
                {
                    return;
                }
                this.ToolStripProgressBar1.Visible = true;
                this.ToolStripProgressBar1.Value = 5;

                // After a successful cloud module read, only the four HGM6110T, HGM6120T,
                // HGM6110TD and HGM6120TD names continue. Any other name returns here, so over
                // Ethernet the 9xxx list below is never reached.
                if (HGM9X00.Common.ReadMoudleInfo())
                {
                    Mod_HTTP.Cloud_ContrName = Define.CurrentMonitorModuleName;
                    if ((Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6110T", false) != 0) & (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6120T", false) != 0) & (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6110TD", false) != 0) & (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6120TD", false) != 0))
                    {
                        return;
                    }
                 }
                else
                {
                    // A failure hides the progress bar. If the error text equals
                    // GetErrorStr("hostiderror004"), the user is offered Unlock_Cloud. Otherwise
                    // the failure message is shown with the cloud's errorMsg.
                    this.ToolStripProgressBar1.Visible = false;
                    if (Operators.CompareString(Mod_HTTP.Cloud_RetrunData.errorMsg, Mod_HTTP.GetErrorStr("hostiderror004"), false) == 0)
                    {
                        if (Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.OkCancel | MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示)) == MsgBoxResult.Ok)
                        {
                            Mod_HTTP.Unlock_Cloud();
                        }
                    }
                    else
                    {
                        
                        Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.读取数据失败) +"-"+ Mod_HTTP.Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));

                    }
                    return;
                }
             }

            // For the listed 9xxx models the full menus are shown, and the read is requested by
            // setting RConfig together with WorkNum 5.
            string tempModel = Define.CurrentMonitorModuleName;
            if ((((Operators.CompareString(tempModel, "HGM9120", false) == 0) || (Operators.CompareString(tempModel, "HGM9210", false) == 0)) || ((Operators.CompareString(tempModel, "HGM9220", false) == 0) || (Operators.CompareString(tempModel, "HGM9310", false) == 0))
                || ((Operators.CompareString(tempModel, "HGM9320", false) == 0) || (Operators.CompareString(tempModel, "HGM9310MPU(CAN)", false) == 0)) || ((Operators.CompareString(tempModel, "HGM9320MPU(CAN)", false) == 0) || (Operators.CompareString(tempModel, "HGM9410", false) == 0)) || ((Operators.CompareString(tempModel, "HGM9420", false) == 0) || (Operators.CompareString(tempModel, "HGM9510", false) == 0))
                || ((Operators.CompareString(tempModel, "HGM9520", false) == 0) || (Operators.CompareString(tempModel, "HGM9560", false) == 0) || (Operators.CompareString(tempModel, "HGM9580", false) == 0) || (Operators.CompareString(tempModel, "HGM9610", false) == 0)
                || ((Operators.CompareString(tempModel, "HGM9620", false) == 0) || ((Operators.CompareString(tempModel, "HGM9530", false) == 0) || (Operators.CompareString(tempModel, "HGM9540", false) == 0))))))//如果当前的控制器型号是以上的其中的一种
            {
                this.系统工具TToolStripMenuItem.Visible = true;
                this.打印PToolStripMenuItem.Visible = true;
                // The 打开dat文件 item is shown when the monitored name is HGM9610 or the configured
                // InitValue[0] is HGM9620. It is not hidden here otherwise, so it keeps its
                // earlier visibility.
                if ((Operators.CompareString(Define.CurrentMonitorModuleName, "HGM9610", false) == 0)|| (Operators.CompareString(Define.InitValue[0], "HGM9620", false) == 0))
                {
                    this.打开dat文件ToolStripMenuItem.Visible = true;
                }
                Define.ComCmd.RConfig = true;
                Define.WorkNum = 5;
            }
            else//除去关联关系,将受限模式下的界面
            {
                // Any other model gets the restricted interface: ToolStripLabel4 and
                // ToolStripTextBox4 are hidden and the box is cleared.
                this.ToolStripLabel4.Visible = false;
                this.ToolStripTextBox4.Visible = false;
                this.ToolStripTextBox4.Text = "";
                // When the configured model differs from the device, InitValue[0] takes the device
                // name so the new controller object is built for it. The old value is kept in
                // configuredModel and restored if the device is not supported.
                if (Operators.CompareString(Define.InitValue[0], Define.CurrentMonitorModuleName, false) != 0)//当前的控制器类型和当前的控制器监视器不同
                {
                    configuredModel = Define.InitValue[0];
                    Define.InitValue[0] = Define.CurrentMonitorModuleName;
                    // HGM6110T and HGM6120T both create an HGM6120 object, and HGM6110TD and
                    // HGM6120TD both create an HGM6120TD object. Any other name restores
                    // InitValue[0], shows the wrong-model message and returns before RConfig is
                    // set.
                    if (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6110T", false) != 0)
                    {
                        if (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6120T", false) != 0)
                        {
                            if (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6110TD", false) != 0)
                            {
                                if (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6120TD", false) != 0)
                                {
                                    Define.InitValue[0] = configuredModel;
                                    Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                                    return;
                                }
                                else
                                {
                                    this.系统工具TToolStripMenuItem.Visible = false;
                                    this.打印PToolStripMenuItem.Visible = false;
                                    this.打开dat文件ToolStripMenuItem.Visible = false;
                                    Define.CurrentContr = new HGM6120TD.HGM6120TD(Define.InitValue[0], true);
                                }
                            }
                            else
                            {
                                this.系统工具TToolStripMenuItem.Visible = false;
                                this.打印PToolStripMenuItem.Visible = false;
                                this.打开dat文件ToolStripMenuItem.Visible = false;
                                Define.CurrentContr = new HGM6120TD.HGM6120TD(Define.InitValue[0], true);
                            }
                        }
                        else
                        {
                            this.系统工具TToolStripMenuItem.Visible = false;
                            this.打印PToolStripMenuItem.Visible = false;
                            this.打开dat文件ToolStripMenuItem.Visible = false;
                            Define.CurrentContr = new HGM6120.HGM6120(Define.InitValue[0], true);
                        }
                    }
                    else
                    {
                        this.系统工具TToolStripMenuItem.Visible = false;
                        this.打印PToolStripMenuItem.Visible = false;
                        this.打开dat文件ToolStripMenuItem.Visible = false;
                        Define.CurrentContr = new HGM6120.HGM6120(Define.InitValue[0], true);
                    }
                    // LoadTree takes the tree by ref, so the tree goes through a local and is
                    // written back, picking up any instance LoadTree substitutes.
                    TreeView treeView = this.TreeView1;
                    Define.CurrentContr.LoadTree(ref treeView);
                    this.TreeView1 = treeView;
                    // The window title follows the newly selected model, for example "HGM6120T  V"
                    // plus the product version.
                    this.Text = Define.InitValue[0] + "  V" + Application.ProductVersion;
                }
                // Unlike the 9xxx branch, only RConfig is set here; WorkNum is left unchanged.
                Common.ComCmd.RConfig = true;
                this.ToolStripProgressBar1.Visible = true;
                this.ToolStripProgressBar1.Value = 10;
            }
        }
        /// <summary>
        /// Starts a configuration write after validating the connected model, mirroring the read
        /// handler. A write already pending makes the click do nothing.
        /// </summary>
        private void ToolStripButton8_Click(object sender, EventArgs e)
        {
            if (Common.ComCmd.WConfig)
            {
                return;
            }
            this.ToolStripProgressBar2.Visible = false;
            this.ToolStripStatusLabel4.Visible = false;
            this.ToolStripProgressBar1.Visible = false;
            // Both cancel flags are reset before a new write: Common.CancelFlag to false and
            // Define.CancelFlag to 1.
            Common.CancelFlag = false;
            Define.CancelFlag = 1;
            if (Common.ComStyle == (int)Common.pParaEnum.ETHERNET_CLIENT_MODBUS_RTU)
            {
                // Over Ethernet a pending read blocks the write. Only the four HGM61x0T/TD names
                // pass; any other name gets the wrong-model message with the progress bar hidden.
                Mod_HTTP.StartTicks = DateAndTime.Now.Ticks;
                if (Common.ComCmd.RConfig)
                {
                    return;
                }
                this.ToolStripProgressBar1.Visible = true;
                this.ToolStripProgressBar1.Value = 5;
                if (HGM9X00.Common.ReadMoudleInfo())
                {
                    if((Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6110T", false) != 0) & (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6120T", false) != 0) & (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6110TD", false) != 0) & (Operators.CompareString(Define.CurrentMonitorModuleName, "HGM6120TD", false) != 0))
                    {
                        Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                        ToolStripProgressBar1.Visible = false;
                        return;
                    }
                }
                else
                {
                    // As in the read handler, the lock error offers Unlock_Cloud. Any other error
                    // calls Unlock_Cloud before showing the failure message.
                    this.ToolStripProgressBar1.Visible = false;
                    if (Operators.CompareString(Mod_HTTP.Cloud_RetrunData.errorMsg, Mod_HTTP.GetErrorStr("hostiderror004"), false) == 0)
                    {
                        if (Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.OkCancel | MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示)) == MsgBoxResult.Ok)
                        {
                            Mod_HTTP.Unlock_Cloud();
                        }
                    }
                    else
                    {
                        Mod_HTTP.Unlock_Cloud();
                        Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.写入数据失败) + "-" + Mod_HTTP.Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                    }
                    return;
                }
            }

            // The 9xxx model list is the same one used by the read handler.
            string tempModel = Define.CurrentMonitorModuleName;
            if ((((Operators.CompareString(tempModel, "HGM9120", false) == 0) || (Operators.CompareString(tempModel, "HGM9210", false) == 0)) || ((Operators.CompareString(tempModel, "HGM9220", false) == 0) || (Operators.CompareString(tempModel, "HGM9310", false) == 0))
                || ((Operators.CompareString(tempModel, "HGM9320", false) == 0) || (Operators.CompareString(tempModel, "HGM9310MPU(CAN)", false) == 0)) || ((Operators.CompareString(tempModel, "HGM9320MPU(CAN)", false) == 0) || (Operators.CompareString(tempModel, "HGM9410", false) == 0)) || ((Operators.CompareString(tempModel, "HGM9420", false) == 0) || (Operators.CompareString(tempModel, "HGM9510", false) == 0))
                || ((Operators.CompareString(tempModel, "HGM9520", false) == 0) || (Operators.CompareString(tempModel, "HGM9560", false) == 0) || (Operators.CompareString(tempModel, "HGM9580", false) == 0) || (Operators.CompareString(tempModel, "HGM9610", false) == 0)
                || ((Operators.CompareString(tempModel, "HGM9620", false) == 0) || (Operators.CompareString(tempModel, "HGM9530", false) == 0) || (Operators.CompareString(tempModel, "HGM9540", false) == 0)))))//如果当前的控制器型号是以上的其中的一种
            {
                // Codes above 9500 are matched only on the first five characters. For example,
                // configured "HGM9510" with device code 9520 compares "HGM95" with "HGM95" and
                // passes, while code 9610 gives "HGM96" and fails.
                if (Define.RealTimeData[170] > 9500)
                {
                    if (Operators.CompareString(Strings.Mid(Define.InitValue[0], 1, 5), Strings.Mid("HGM" + Conversions.ToString(Define.RealTimeData[170]), 1, 5), false) != 0)
                    {
                        Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                        ToolStripProgressBar1.Visible = false;
                        return;
                    }
                }
                else
                {
                    // Codes 9311 and 9321 require the exact MPU(CAN) name to be configured. Other
                    // codes up to 9500 pass without a model check.
                    if (Define.RealTimeData[170] == 9311)
                    {
                        if (Operators.CompareString(Define.InitValue[0], "HGM9310MPU(CAN)", false) != 0)
                        {
                            Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                            ToolStripProgressBar1.Visible = false;
                            return;
                        }
                    }
                    else if (Define.RealTimeData[170] == 9321)
                    {
                        if (Operators.CompareString(Define.InitValue[0], "HGM9320MPU(CAN)", false) != 0)
                        {
                            Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                            ToolStripProgressBar1.Visible = false;
                            return;
                        }
                    }
                }
                // The version and date check uses word 171 and words 173 to 175. A false result
                // aborts the write.
                if (!SmartGen.SharedFun.PDVer_Date(Define.CurrentMonitorModuleName, Define.RealTimeData[171], Define.RealTimeData[173], Define.RealTimeData[174], Define.RealTimeData[175]))
                {
                    return;
                }
                // IfWriteConfig is reset before the warning dialog, so only a true value set while
                // the dialog is open lets the write proceed. The using declaration disposes the
                // dialog when the method returns.
                Define.IfWriteConfig = false;
                using FrmWarning frmWarning = new FrmWarning();
                frmWarning.ShowDialog();
                if (!Define.IfWriteConfig)
                {
                    ToolStripProgressBar1.Visible = false;
                    return;
                }
                // The write is armed with WriteZiKuFlag, WConfig and WorkNum 6, where a read uses
                // WorkNum 5.
                Common.ComCmd.WriteZiKuFlag = true;
                Define.ComCmd.WConfig = true;
                Define.WorkNum = 6;
                return;
            }
            else//除去关联关系
            {
                // Other models require the configured and monitored names to match exactly.
                if (Operators.CompareString(Define.InitValue[0], Define.CurrentMonitorModuleName, false) != 0)
                {
                    Interaction.MsgBox(HGM9X00.Common.Info(ParaSet.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, HGM9X00.Common.Info(ParaSet.info_Text.提示));
                    ToolStripProgressBar1.Visible = false;
                    return;
                }
                else
                {
                    // tempWarnfr is a field reused across clicks and is not disposed here. Only an
                    // OK result arms WConfig; any other result hides the progress bar.
                    if (tempWarnfr.ShowDialog() == DialogResult.OK)
                    {
                        Common.ComCmd.WConfig = true;
                    }
                    else
                    {
                        ToolStripProgressBar1.Visible = false;
                    }
                }
            }
        }

        /// <summary>
        /// The button simply runs ComCheck.
        /// </summary>
        private void ToolStripButton7_Click(object sender, EventArgs e)
        {
            ComCheck();
        }
    }
}
