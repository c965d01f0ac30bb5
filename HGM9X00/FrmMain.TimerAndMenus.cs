/*
 * Handles the main form's loop timer, the placement of the IP address control, the serial stop-bit
 * menu choice and switching the active controller model. The timer's elapse handler sets
 * TimerLoop_Flag and disables the timer, so it fires once and stays off until other code enables
 * it again. Each model switch asks for confirmation, hides some menus, replaces
 * Define.CurrentContr, rebuilds TreeView1 from it, updates the title and calls ComCheck.
 */
using HGM6120;
using HGM6120TD;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SmartGen;
using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.IO.Ports;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Timers;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace HGM9X00
{
	public partial class FrmMain : Form
	{
		public virtual System.Timers.Timer TimerLoop
		{
			[DebuggerNonUserCode]
			get
			{
				return _TimerLoop;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// The same handler is detached from the old timer before the new one is stored, so
				// a replaced timer stops setting TimerLoop_Flag.
				ElapsedEventHandler handler = TimerLoop_Tick;
				if (_TimerLoop != null)
				{
					_TimerLoop.Elapsed -= handler;
				}
				_TimerLoop = value;
				if (_TimerLoop != null)
				{
					_TimerLoop.Elapsed += handler;
				}
			}
		}

		public void TimerLoop_Tick(object sender, EventArgs e)
		{
			TimerLoop_Flag = true;
			// Disabling the timer after its first elapse makes it fire once per start.
			TimerLoop.Enabled = false;
		}

		private void Timer1_Tick(object sender, EventArgs e)
		{
		}

		private void AdjustIPAddrPosition()
		{
			// Both conversions run because | does not short-circuit. A value of 0 or 2 gives Left
			// 425, and any other value gives 455.
			if (Conversions.ToDouble(Define.InitValue[1]) == 0.0 | Conversions.ToDouble(Define.InitValue[1]) == 2.0)
			{
				IpAddr1.Left = 425;
			}
			else
			{
				IpAddr1.Left = 455;
			}
			IpAddr1.Top = 26;
		}

		private void ToolStripSplitButton1_Click(object sender, EventArgs e)
		{
		}

		private void IpAddr1_Load(object sender, EventArgs e)
		{
		}

		private void ToolStripMenuItem5_Click(object sender, EventArgs e)
		{
			Define.COM.StopBits = StopBits.One;
			// The checkmarks change only if the port accepted the stop-bit setting, which keeps
			// just one of the two items checked.
			if (Define.COM.StopBits == StopBits.One)
			{
				ToolStripMenuItem5.Checked = true;
				ToolStripMenuItem6.Checked = false;
			}
		}

		private void ToolStripMenuItem6_Click(object sender, EventArgs e)
		{
			Define.COM.StopBits = StopBits.Two;
			if (Define.COM.StopBits == StopBits.Two)
			{
				ToolStripMenuItem6.Checked = true;
				ToolStripMenuItem5.Checked = false;
			}
		}

		private void HGM6100NToolStripMenuItem_Click(object sender, EventArgs e)
		{
			// Only OK goes on, and Cancel leaves the current controller in place.
			if (Interaction.MsgBox(Common.Info(ParaSet.info_Text.新建), MsgBoxStyle.OkCancel | MsgBoxStyle.Critical | MsgBoxStyle.Question, Common.Info(ParaSet.info_Text.警告)) == MsgBoxResult.Ok)
			{
				系统工具TToolStripMenuItem.Visible = false;
				打印PToolStripMenuItem.Visible = false;
				打开dat文件ToolStripMenuItem.Visible = false;
				SmartGen.Common.fr.Close();
				Define.InitValue[0] = "HGM6120T";
				Define.CurrentContr = new HGM6120.HGM6120(Define.InitValue[0], true);
				// LoadTree takes its tree by ref and a property cannot be passed by ref, so a
				// local copy is used and then written back.
				TreeView treeView = TreeView1;
				Define.CurrentContr.LoadTree(ref treeView);
				TreeView1 = treeView;
				Text = SmartGen.Common.ContrConfigName + "  V" + Application.ProductVersion;
				ComCheck();
				ToolStripTextBox4.Visible = false;
				ToolStripLabel4.Visible = false;
				ToolStripTextBox4.Text = "";
				Define.fr.Close();
			}
		}

		private void HGM6120TDToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (Interaction.MsgBox(Common.Info(ParaSet.info_Text.新建), MsgBoxStyle.OkCancel | MsgBoxStyle.Critical | MsgBoxStyle.Question, Common.Info(ParaSet.info_Text.警告)) == MsgBoxResult.Ok)
			{
				系统工具TToolStripMenuItem.Visible = false;
				打印PToolStripMenuItem.Visible = false;
				打开dat文件ToolStripMenuItem.Visible = false;
				SmartGen.Common.fr.Close();
				Define.InitValue[0] = "HGM6120TD";
				// These are the same steps as the HGM6120T handler, but they build an HGM6120TD
				// controller instead.
				Define.CurrentContr = new HGM6120TD.HGM6120TD(Define.InitValue[0], true);
				TreeView treeView = TreeView1;
				Define.CurrentContr.LoadTree(ref treeView);
				TreeView1 = treeView;
				Text = SmartGen.Common.ContrConfigName + "  V" + Application.ProductVersion;
				ComCheck();
				ToolStripTextBox4.Visible = false;
				ToolStripLabel4.Visible = false;
				ToolStripTextBox4.Text = "";
				Define.fr.Close();
			}
		}
	}
}
