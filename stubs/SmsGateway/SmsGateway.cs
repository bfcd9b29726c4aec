// Stand-in for the web SMS gateway that the SMS form posts to: a local HTTP server on 127.0.0.1
// that takes POST /sendtophone with a form-urlencoded body, records each message (number, carrier,
// text) in Messages and, when given an outbox file, appends it there as one tab-separated line,
// then answers "OK". It sends nothing on.
// Use: mono SmsGateway.exe [port] [outbox file]   (defaults 8025, outbox.txt)
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SmsGateway
{
	public class SmsMessage
	{
		public string Number { get; set; }
		public string Carrier { get; set; }
		public string Text { get; set; }
	}

	public class Gateway : IDisposable
	{
		private readonly HttpListener listener = new HttpListener();
		private readonly string outbox;
		private readonly List<SmsMessage> messages = new List<SmsMessage>();

		/// <summary>Listens on 127.0.0.1 at the given port, or at a free one when port is 0.</summary>
		public Gateway(int port, string outbox)
		{
			if (port == 0)
			{
				var probe = new TcpListener(IPAddress.Loopback, 0);
				probe.Start();
				port = ((IPEndPoint)probe.LocalEndpoint).Port;
				probe.Stop();
			}
			this.outbox = outbox;
			Url = "http://127.0.0.1:" + port + "/sendtophone";
			listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
			listener.Start();
			new Thread(Serve) { IsBackground = true }.Start();
		}

		/// <summary>The address to post messages to.</summary>
		public string Url { get; private set; }

		/// <summary>The messages received so far, oldest first.</summary>
		public SmsMessage[] Messages
		{
			get { lock (messages) return messages.ToArray(); }
		}

		private void Serve()
		{
			while (listener.IsListening)
			{
				HttpListenerContext context;
				try { context = listener.GetContext(); }
				catch (HttpListenerException) { return; }
				catch (ObjectDisposedException) { return; }
				HttpListenerRequest request = context.Request;
				bool posted = request.HttpMethod == "POST" && request.Url.AbsolutePath == "/sendtophone";
				if (posted)
				{
					string body = new StreamReader(request.InputStream, Encoding.UTF8).ReadToEnd();
					Record(Parse(body));
				}
				context.Response.StatusCode = posted ? 200 : 404;
				byte[] reply = Encoding.UTF8.GetBytes(posted ? "OK" : "Not found");
				context.Response.OutputStream.Write(reply, 0, reply.Length);
				context.Response.Close();
			}
		}

		private static SmsMessage Parse(string body)
		{
			var fields = new Dictionary<string, string>();
			foreach (string pair in body.Split('&'))
			{
				int eq = pair.IndexOf('=');
				if (eq > 0) fields[pair.Substring(0, eq)] = WebUtility.UrlDecode(pair.Substring(eq + 1));
			}
			string number, carrier, text;
			fields.TryGetValue("mobile_user_id", out number);
			fields.TryGetValue("carrier", out carrier);
			fields.TryGetValue("text", out text);
			return new SmsMessage { Number = number, Carrier = carrier, Text = text };
		}

		private void Record(SmsMessage message)
		{
			lock (messages)
			{
				messages.Add(message);
				if (outbox != null)
					File.AppendAllText(outbox, message.Number + "\t" + message.Carrier + "\t" + (message.Text ?? "").Replace("\r", "").Replace("\n", "\\n") + Environment.NewLine);
			}
			Console.WriteLine("SMS to {0} ({1}): {2}", message.Number, message.Carrier, message.Text);
		}

		public void Dispose()
		{
			listener.Close();
		}

		public static void Main(string[] args)
		{
			int port = args.Length > 0 ? int.Parse(args[0]) : 8025;
			using (var gateway = new Gateway(port, args.Length > 1 ? args[1] : "outbox.txt"))
			{
				Console.WriteLine("SMS gateway stand-in at " + gateway.Url + "; Ctrl+C stops it.");
				Thread.Sleep(Timeout.Infinite);
			}
		}
	}
}
