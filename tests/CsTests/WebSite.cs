using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Http;
using System.Text.RegularExpressions;

namespace Tests
{
	/// <summary>The 007 site served on 127.0.0.1 by the web host stand-in, for one test class.</summary>
	public sealed class WebSite : IDisposable
	{
		public readonly string Root;
		readonly Process process;

		public WebSite()
		{
			int port = Server.FreePort();
			string site = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(typeof(WebSite).Assembly.Location), "../../../../../007_XCProDemoaspnet/src"));
			ProcessStartInfo psi = new ProcessStartInfo("mono", Path.Combine(site, "bin/WebHost.exe") + " " + port + " /XCProDemo_aspnet " + site);
			psi.UseShellExecute = false;
			psi.RedirectStandardOutput = true;
			process = Process.Start(psi);
			process.StandardOutput.ReadLine();
			Root = "http://127.0.0.1:" + port + "/XCProDemo_aspnet/";
			// The main page makes the tmp folder that the other pages use.
			new Browser(this).Get("frmMain.aspx");
		}

		public void Dispose()
		{
			process.Kill();
			process.WaitForExit();
		}
	}

	/// <summary>
	/// Posts a page's form back as a browser does: every field with its current value, view
	/// state included, the given changes and files, and the button pressed.
	/// </summary>
	public class Browser
	{
		readonly WebSite site;
		readonly HttpClient client = new HttpClient(new HttpClientHandler { CookieContainer = new CookieContainer() });
		public string Page, Html;
		public Uri Location;

		public Browser(WebSite site)
		{
			this.site = site;
		}

		public string Get(string page)
		{
			return Show(client.GetAsync(site.Root + page).Result, page);
		}

		string Show(HttpResponseMessage response, string page)
		{
			Page = page;
			Location = response.RequestMessage.RequestUri;
			Html = response.Content.ReadAsStringAsync().Result;
			return Html;
		}

		/// <summary>
		/// Submits the form with button (null: a list's own post back); fields maps names to
		/// values, files names to paths.
		/// </summary>
		public string Post(string button, Dictionary<string, string> fields = null, Dictionary<string, string> files = null)
		{
			MultipartFormDataContent form = new MultipartFormDataContent();
			Dictionary<string, string> values = new Dictionary<string, string>();
			foreach (Match m in Regex.Matches(Html, "<input ([^>]*)>"))
			{
				string attrs = m.Groups[1].Value, type = Attr(attrs, "type"), name = Attr(attrs, "name");
				if (name == null || type == "submit" || type == "file" || ((type == "radio" || type == "checkbox") && !attrs.Contains("checked")))
					continue;
				values[name] = WebUtility.HtmlDecode(Attr(attrs, "value") ?? (type == "checkbox" ? "on" : ""));
			}
			foreach (Match m in Regex.Matches(Html, "<select name=\"([^\"]*)\"[\\s\\S]*?</select>"))
			{
				Match selected = Regex.Match(m.Value, "<option selected=\"selected\" value=\"([^\"]*)\"");
				if (selected.Success)
					values[m.Groups[1].Value] = WebUtility.HtmlDecode(selected.Groups[1].Value);
			}
			foreach (var f in fields ?? new Dictionary<string, string>())
				if (f.Value == null) values.Remove(f.Key); else values[f.Key] = f.Value;
			if (button != null)
				values[button] = button;
			foreach (var v in values)
				form.Add(new StringContent(v.Value), v.Key);
			files = files ?? new Dictionary<string, string>();
			// A browser sends every file field, an empty one for each that holds no file.
			foreach (Match m in Regex.Matches(Html, "<input name=\"([^\"]*)\"[^>]*type=\"file\""))
				if (!files.ContainsKey(m.Groups[1].Value))
				{
					ByteArrayContent empty = new ByteArrayContent(new byte[0]);
					empty.Headers.ContentDisposition = new System.Net.Http.Headers.ContentDispositionHeaderValue("form-data") { Name = "\"" + m.Groups[1].Value + "\"", FileName = "\"\"" };
					empty.Headers.ContentType = new System.Net.Http.Headers.MediaTypeHeaderValue("application/octet-stream");
					form.Add(empty);
				}
			foreach (var f in files)
			{
				ByteArrayContent content = new ByteArrayContent(File.ReadAllBytes(f.Value));
				content.Headers.ContentType = new System.Net.Http.Headers.MediaTypeHeaderValue(f.Value.EndsWith(".pdf") ? "application/pdf" : "application/octet-stream");
				form.Add(content, f.Key, Path.GetFileName(f.Value));
			}
			return Show(client.PostAsync(site.Root + Page, form).Result, Page);
		}

		static string Attr(string attrs, string name)
		{
			Match m = Regex.Match(attrs, "\\b" + name + "=\"([^\"]*)\"");
			return m.Success ? m.Groups[1].Value : null;
		}

		/// <summary>The page the browser was sent to, saved into a temp file.</summary>
		public string Download()
		{
			string file = Path.Combine(Server.TempFolder(), Path.GetFileName(Location.AbsolutePath));
			File.WriteAllBytes(file, client.GetByteArrayAsync(Location).Result);
			return file;
		}
	}
}
