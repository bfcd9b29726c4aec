// Stand-in for the licence server that issues the signed registration file (Registration.txt) to the
// registration wizard of 002_abkey. That server can't be had, and a licence server stand-in always refuses:
// every request gets 403 Forbidden. It listens on 127.0.0.1 only and keeps the addresses it was asked for.
// Start: mono LicenseServer.exe [port]  (default 8047); point the Register/Server setting of SYMEDOR.xml at it.
using System;
using System.Collections.Generic;
using System.Net;
using System.Text;
using System.Threading;

namespace LicenseServer
{
	public class RefusingServer : IDisposable
	{
		private readonly HttpListener m_listener = new HttpListener();
		private readonly List<string> m_requests = new List<string>();

		public RefusingServer(int port)
		{
			Url = "http://127.0.0.1:" + port + "/";
			m_listener.Prefixes.Add(Url);
			m_listener.Start();
			m_listener.BeginGetContext(OnRequest, null);
		}

		/// <summary>The address to put in the Register/Server setting.</summary>
		public string Url { get; private set; }

		/// <summary>The path and query of every request so far.</summary>
		public string[] Requests
		{
			get { lock (m_requests) return m_requests.ToArray(); }
		}

		private void OnRequest(IAsyncResult ar)
		{
			HttpListenerContext context;
			try { context = m_listener.EndGetContext(ar); }
			catch (Exception) { return; }
			m_listener.BeginGetContext(OnRequest, null);
			lock (m_requests) m_requests.Add(context.Request.RawUrl);
			Console.WriteLine("refused: " + context.Request.RawUrl);
			byte[] body = Encoding.UTF8.GetBytes("Registration refused.");
			context.Response.StatusCode = 403;
			context.Response.OutputStream.Write(body, 0, body.Length);
			context.Response.Close();
		}

		public void Dispose()
		{
			m_listener.Close();
		}

		static void Main(string[] args)
		{
			using (var server = new RefusingServer(args.Length > 0 ? int.Parse(args[0]) : 8047))
			{
				Console.WriteLine("Licence server stand-in on " + server.Url + ": refuses every request.");
				Thread.Sleep(Timeout.Infinite);
			}
		}
	}
}
