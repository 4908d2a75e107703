using System;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using AxQuadetro;

namespace Quadetro.Tests
{
	/// <summary>
	/// Hosts an AxMList on a form as the designer does, and drives it as a person does.
	/// </summary>
	static class Hosting
	{
		public static AxMList HostedList()
		{
			Form form = new Form();
			AxMList list = new AxMList();
			((System.ComponentModel.ISupportInitialize)list).BeginInit();
			list.Size = new System.Drawing.Size(400, 300);
			form.Controls.Add(list);
			((System.ComponentModel.ISupportInitialize)list).EndInit();
			form.Show();
			Application.DoEvents();
			return list;
		}

		public static string[] Rows(AxMList list)
		{
			string[] rows = new string[list.ListCount];
			for (int i = 0; i < rows.Length; i++)
				rows[i] = list.get_List(i);
			return rows;
		}

		/// <summary>The ListView inside the control, which takes the mouse and the keys.</summary>
		public static ListView ListViewOf(Control c)
		{
			if (c is ListView) return (ListView)c;
			foreach (Control child in c.Controls)
			{
				ListView found = ListViewOf(child);
				if (found != null) return found;
			}
			return null;
		}

		/// <summary>Raises a control's protected On... event method, as the control does for input.</summary>
		public static void Raise(Control c, string name, EventArgs e)
		{
			c.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance, null, new Type[] { e.GetType() }, null).Invoke(c, new object[] { e });
		}

		/// <summary>Runs the action, closing each message box it opens; returns their messages.</summary>
		public static List<string> AnswerPrompts(Action action)
		{
			List<string> seen = new List<string>();
			System.Windows.Forms.Timer t = new System.Windows.Forms.Timer { Interval = 50 };
			t.Tick += delegate
			{
				foreach (Form f in Application.OpenForms)
				{
					if (f.GetType().Name.Contains("MessageBox"))
					{
						seen.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
						f.Close();
						break;
					}
				}
			};
			t.Start();
			action();
			DateTime until = DateTime.Now.AddSeconds(10);
			while (seen.Count == 0 && DateTime.Now < until)
			{
				Application.DoEvents();
				Thread.Sleep(10);
			}
			t.Stop();
			return seen;
		}
	}
}
