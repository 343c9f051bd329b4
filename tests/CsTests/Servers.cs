/*
 * Server runs servers.py under python3 in the given mode, over a new temp folder. It reads the
 * port from the first line the script prints, so the constructor blocks until that line arrives.
 * Dispose kills the process and waits for it to exit. The static helpers give a unique new
 * directory, an unused loopback port, and a one-shot HTTP listener whose task completes with the
 * request's headers and body.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;

namespace Tests
{
	/// <summary>Servers on 127.0.0.1 for the upload and mail tests.</summary>
	public sealed class Server : IDisposable
	{
		public readonly int Port;
		public readonly string Folder;
		private readonly Process process;

		/// <summary>Starts servers.py in mode "ftp" or "smtp" over a new temp folder.</summary>
		public Server(string mode)
		{
			Folder = TempFolder();
			ProcessStartInfo psi = new ProcessStartInfo("/usr/bin/python3");
			psi.Arguments = Path.Combine(Path.GetDirectoryName(typeof(Server).Assembly.Location), "servers.py") + " " + mode + " " + Folder;
			psi.UseShellExecute = false;
			psi.RedirectStandardOutput = true;
			process = Process.Start(psi);
			// Blocks until the script writes its port; int.Parse throws if that line is not a
			// number.
			Port = int.Parse(process.StandardOutput.ReadLine());
		}

		public void Dispose()
		{
			process.Kill();
			process.WaitForExit();
		}

		public static string TempFolder()
		{
			// The "N" format gives 32 hex digits without hyphens, so each call gets a new
			// directory name.
			string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(dir);
			return dir;
		}

		public static int FreePort()
		{
			// Port 0 lets the system choose an unused port, which is read back once the listener
			// has started.
			TcpListener l = new TcpListener(IPAddress.Loopback, 0);
			l.Start();
			int port = ((IPEndPoint)l.LocalEndpoint).Port;
			l.Stop();
			return port;
		}

		/// <summary>Answers one HTTP request on port with 200 and returns its headers and body.</summary>
		public static Task<Tuple<WebHeaderCollection, string>> HttpOnce(int port)
		{
			HttpListener listener = new HttpListener();
			listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
			// Started before the task, so the prefix is already listening when HttpOnce returns
			// and the client can send.
			listener.Start();
			return Task.Run(() =>
			{
				HttpListenerContext ctx = listener.GetContext();
				string body = new StreamReader(ctx.Request.InputStream).ReadToEnd();
				WebHeaderCollection headers = new WebHeaderCollection();
				headers.Add(ctx.Request.Headers);
				ctx.Response.StatusCode = 200;
				ctx.Response.Close();
				listener.Stop();
				return Tuple.Create(headers, body);
			});
		}
	}
}
