using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;

namespace Tests
{
	/// <summary>Reaches a form's own controls and answers the modal dialogs it opens.</summary>
	public static class Ui
	{
		const BindingFlags all = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.IgnoreCase | BindingFlags.DeclaredOnly;

		public static T Get<T>(object form, string name)
		{
			for (Type t = form.GetType(); t != null; t = t.BaseType)
			{
				FieldInfo f = t.GetField(name, all);
				if (f != null)
					return (T)f.GetValue(form);
				// Visual Basic keeps a WithEvents control in a property of that name.
				PropertyInfo p = t.GetProperty(name, all);
				if (p != null)
					return (T)p.GetValue(form, null);
			}
			throw new MissingFieldException(form.GetType().Name, name);
		}

		public static void Click(object form, string name)
		{
			Get<Button>(form, name).PerformClick();
		}

		/// <summary>
		/// Runs action; each modal window it opens (a form, a file dialog, a message box) is
		/// handed in turn to the next answer. Returns the texts of the message boxes shown.
		/// </summary>
		public static List<string> Answer(Action action, params Action<Form>[] answers)
		{
			List<string> messages = new List<string>();
			HashSet<Form> seen = new HashSet<Form>();
			foreach (Form f in Application.OpenForms)
				seen.Add(f);
			int next = 0;
			Timer timer = new Timer();
			timer.Interval = 100;
			timer.Tick += delegate
			{
				foreach (Form f in Application.OpenForms)
				{
					if (!f.Visible || seen.Contains(f))
						continue;
					seen.Add(f);
					FieldInfo text = f.GetType().GetField("msgbox_text", all);
					if (text != null)
						messages.Add((string)text.GetValue(f));
					// Stopped meanwhile, so an answer may itself answer the dialogs it opens.
					timer.Stop();
					if (next < answers.Length)
						answers[next++](f);
					else if (text != null)
						f.Close();
					if (!timer.Tag.Equals(true))
						timer.Start();
					return;
				}
			};
			timer.Tag = false;
			timer.Start();
			try { action(); }
			finally { timer.Tag = true; timer.Stop(); timer.Dispose(); }
			return messages;
		}

		/// <summary>Answers a file dialog with path, as if typed in and confirmed.</summary>
		public static Action<Form> File(string path)
		{
			return form =>
			{
				object dialog = form.GetType().GetField("owner", all).GetValue(form);
				Get<ComboBox>(dialog, "fileNameComboBox").Text = path;
				Get<Button>(dialog, "openSaveButton").PerformClick();
			};
		}

		/// <summary>Closes a message box.</summary>
		public static readonly Action<Form> Ok = form => form.Close();
	}
}
