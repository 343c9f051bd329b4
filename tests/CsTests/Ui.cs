using System;
using System.Reflection;
using System.Windows.Forms;

namespace Tests
{
	/// <summary>Reaches a form's own controls and answers the modal dialogs it opens.</summary>
	public static class Ui
	{
		public static T Get<T>(object form, string name)
		{
			for (Type t = form.GetType(); t != null; t = t.BaseType)
			{
				const BindingFlags all = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.IgnoreCase | BindingFlags.DeclaredOnly;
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

		/// <summary>Runs action, answering the first modal form of type T it opens with answer.</summary>
		public static void AnswerDialog<T>(Action action, Action<T> answer) where T : Form
		{
			Timer timer = new Timer();
			timer.Interval = 200;
			timer.Tick += delegate
			{
				foreach (Form f in Application.OpenForms)
				{
					if (f is T && f.Visible)
					{
						timer.Stop();
						answer((T)f);
						return;
					}
				}
			};
			timer.Start();
			try { action(); }
			finally { timer.Stop(); timer.Dispose(); }
		}
	}
}
