// Stand-in for the xsp4 web server, a host program: Debian's xsp4 does not start on this Mono
// (its TLS types are gone from Mono.Security). It serves one ASP.NET application on 127.0.0.1
// through System.Web's own runtime, as xsp4 would: WebHost.exe PORT /VIRTUAL/PATH APP_FOLDER
// It is built into the application's bin folder, where the application's domain finds it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Web;
using System.Web.Hosting;

public class WebHost : MarshalByRefObject
{
	static void Main(string[] args)
	{
		string folder = Path.GetFullPath(args[2]);
		WebHost host = (WebHost)ApplicationHost.CreateApplicationHost(typeof(WebHost), args[1], folder);
		host.Serve(int.Parse(args[0]), args[1], folder);
	}

	public override object InitializeLifetimeService()
	{
		return null;
	}

	public void Serve(int port, string vpath, string folder)
	{
		HttpListener listener = new HttpListener();
		listener.Prefixes.Add("http://127.0.0.1:" + port + vpath.TrimEnd('/') + "/");
		listener.Start();
		Console.WriteLine("Serving " + folder + " at http://127.0.0.1:" + port + vpath + "/");
		while (true)
		{
			HttpListenerContext ctx = listener.GetContext();
			try { HttpRuntime.ProcessRequest(new Request(ctx, vpath, folder)); }
			catch (Exception e) { Console.Error.WriteLine(e); ctx.Response.Abort(); }
		}
	}

	/// <summary>One HTTP exchange, handed between HttpListener and the ASP.NET runtime.</summary>
	class Request : HttpWorkerRequest
	{
		readonly HttpListenerContext ctx;
		readonly string vpath, folder;
		readonly byte[] body;
		readonly MemoryStream output = new MemoryStream();
		bool done;

		public Request(HttpListenerContext ctx, string vpath, string folder)
		{
			this.ctx = ctx;
			this.vpath = vpath;
			this.folder = folder.TrimEnd('/') + "/";
			MemoryStream input = new MemoryStream();
			ctx.Request.InputStream.CopyTo(input);
			body = input.ToArray();
		}

		public override string GetUriPath() { return ctx.Request.Url.AbsolutePath; }
		public override string GetQueryString() { return ctx.Request.Url.Query.TrimStart('?'); }
		public override string GetRawUrl() { return ctx.Request.Url.PathAndQuery; }
		public override string GetHttpVerbName() { return ctx.Request.HttpMethod; }
		/// <summary>
		/// This stub reports HTTP/1.1 for every request, whatever version the client sent; ASP.NET
		/// hosts report the request's own protocol version.
		/// </summary>
		public override string GetHttpVersion() { return "HTTP/1.1"; }
		public override string GetRemoteAddress() { return ctx.Request.RemoteEndPoint.Address.ToString(); }
		public override int GetRemotePort() { return ctx.Request.RemoteEndPoint.Port; }
		public override string GetLocalAddress() { return ctx.Request.LocalEndPoint.Address.ToString(); }
		public override int GetLocalPort() { return ctx.Request.LocalEndPoint.Port; }
		public override string GetServerName() { return ctx.Request.Url.Host; }
		public override string GetAppPath() { return vpath; }
		public override string GetAppPathTranslated() { return folder; }
		public override string GetFilePath() { return GetUriPath(); }
		public override string GetFilePathTranslated() { return MapPath(GetFilePath()); }
		public override string GetPathInfo() { return ""; }

		public override string MapPath(string path)
		{
			string rest = path.Length > vpath.Length ? path.Substring(vpath.Length).TrimStart('/') : "";
			return Path.Combine(folder, rest.Replace('/', Path.DirectorySeparatorChar));
		}

		public override string GetKnownRequestHeader(int index) { return ctx.Request.Headers[GetKnownRequestHeaderName(index)]; }
		public override string GetUnknownRequestHeader(string name) { return ctx.Request.Headers[name]; }

		public override string[][] GetUnknownRequestHeaders()
		{
			List<string[]> headers = new List<string[]>();
			foreach (string name in ctx.Request.Headers.AllKeys)
				if (GetKnownRequestHeaderIndex(name) < 0)
					headers.Add(new string[] { name, ctx.Request.Headers[name] });
			return headers.ToArray();
		}

		public override byte[] GetPreloadedEntityBody() { return body; }
		public override int GetPreloadedEntityBodyLength() { return body.Length; }
		public override int GetTotalEntityBodyLength() { return body.Length; }
		public override bool IsEntireEntityBodyIsPreloaded() { return true; }
		public override int ReadEntityBody(byte[] buffer, int size) { return 0; }

		public override void SendStatus(int statusCode, string statusDescription)
		{
			ctx.Response.StatusCode = statusCode;
			ctx.Response.StatusDescription = statusDescription;
		}

		public override void SendKnownResponseHeader(int index, string value)
		{
			SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value);
		}

		public override void SendUnknownResponseHeader(string name, string value)
		{
			switch (name.ToLowerInvariant())
			{
				case "content-type": ctx.Response.ContentType = value; break;
				case "content-length": case "transfer-encoding": case "connection": case "keep-alive": break;
				default: ctx.Response.AppendHeader(name, value); break;
			}
		}

		public override void SendResponseFromMemory(byte[] data, int length) { output.Write(data, 0, length); }

		public override void SendResponseFromFile(string filename, long offset, long length)
		{
			using (FileStream f = File.OpenRead(filename))
			{
				f.Seek(offset, SeekOrigin.Begin);
				byte[] data = new byte[length < 0 ? f.Length - offset : length];
				int n = f.Read(data, 0, data.Length);
				output.Write(data, 0, n);
			}
		}

		public override void SendResponseFromFile(IntPtr handle, long offset, long length)
		{
			throw new NotSupportedException();
		}

		public override void FlushResponse(bool finalFlush)
		{
			if (finalFlush)
				EndOfRequest();
		}

		public override void EndOfRequest()
		{
			if (done)
				return;
			done = true;
			ctx.Response.ContentLength64 = output.Length;
			output.WriteTo(ctx.Response.OutputStream);
			ctx.Response.Close();
		}
	}
}
