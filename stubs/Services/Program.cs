// Stand-in for the outside web services (marketplaces, carriers, e-invoicing) and the SMTP server.
// One process: HTTP on 127.0.0.1:<port> (STANDIN_PORT, default 8765), SMTP on 127.0.0.1:<STANDIN_SMTP_PORT, default 2525>.
// Each service is a static class in namespace StandIn with a method
//     public static bool Handle(Call call)
// that answers the calls under its own path prefix and returns false for any other path.
// Answers are computed from the request and from what the service has kept in memory.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;

namespace StandIn
{
    public class Call
    {
        public HttpListenerContext Context;
        public string Method => Context.Request.HttpMethod;
        public string Path => Context.Request.Url.AbsolutePath;
        public System.Collections.Specialized.NameValueCollection Query => Context.Request.QueryString;
        public string Header(string name) => Context.Request.Headers[name];
        public string Body;

        public void Reply(int status, string content, string contentType = "application/json")
        {
            var bytes = Encoding.UTF8.GetBytes(content ?? "");
            Context.Response.StatusCode = status;
            Context.Response.ContentType = contentType;
            Context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            Context.Response.Close();
        }

        public void Reply(int status, byte[] content, string contentType)
        {
            Context.Response.StatusCode = status;
            Context.Response.ContentType = contentType;
            Context.Response.OutputStream.Write(content, 0, content.Length);
            Context.Response.Close();
        }

        public void Json(int status, object value) => Reply(status, Newtonsoft.Json.JsonConvert.SerializeObject(value));
    }

    public static class Program
    {
        static readonly MethodInfo[] Handlers = typeof(Program).Assembly.GetTypes()
            .Select(t => t.GetMethod("Handle", BindingFlags.Public | BindingFlags.Static, null, new[] { typeof(Call) }, null))
            .Where(m => m != null && m.ReturnType == typeof(bool)).ToArray();

        public static string MailDir = Environment.GetEnvironmentVariable("STANDIN_MAILDIR") ?? Path.Combine(Path.GetTempPath(), "standin-mail");

        public static void Main()
        {
            var port = Environment.GetEnvironmentVariable("STANDIN_PORT") ?? "8765";
            var smtpPort = int.Parse(Environment.GetEnvironmentVariable("STANDIN_SMTP_PORT") ?? "2525");
            new Thread(() => Smtp(smtpPort)) { IsBackground = true }.Start();
            var listener = new HttpListener();
            listener.Prefixes.Add($"http://127.0.0.1:{port}/");
            listener.Start();
            Console.WriteLine($"stand-in services on http://127.0.0.1:{port}/, smtp on {smtpPort}, mail in {MailDir}");
            while (true)
            {
                var ctx = listener.GetContext();
                ThreadPool.QueueUserWorkItem(_ => Serve(ctx));
            }
        }

        static void Serve(HttpListenerContext ctx)
        {
            var call = new Call { Context = ctx };
            try
            {
                using (var reader = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) call.Body = reader.ReadToEnd();
                Console.WriteLine($"{call.Method} {ctx.Request.Url.PathAndQuery}");
                foreach (var h in Handlers)
                    if ((bool)h.Invoke(null, new object[] { call })) return;
                call.Json(404, new { error = "not_found", message = "No stand-in answers " + call.Path });
            }
            catch (Exception ex)
            {
                var inner = ex is TargetInvocationException t ? t.InnerException : ex;
                try { call.Json(500, new { error = "stand_in_error", message = inner.Message }); } catch { }
            }
        }

        /// <summary>A minimal SMTP receiver: each message is written as a .eml file in MailDir.</summary>
        static void Smtp(int port)
        {
            Directory.CreateDirectory(MailDir);
            var server = new TcpListener(IPAddress.Loopback, port);
            server.Start();
            while (true)
            {
                var client = server.AcceptTcpClient();
                ThreadPool.QueueUserWorkItem(_ => SmtpSession(client));
            }
        }

        static void SmtpSession(TcpClient client)
        {
            using (client)
            using (var stream = client.GetStream())
            using (var reader = new StreamReader(stream, Encoding.ASCII))
            using (var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
            {
                writer.WriteLine("220 127.0.0.1 stand-in SMTP");
                var data = new StringBuilder();
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    var cmd = line.ToUpperInvariant();
                    if (cmd.StartsWith("EHLO")) { writer.WriteLine("250-127.0.0.1"); writer.WriteLine("250 OK"); }
                    else if (cmd.StartsWith("DATA"))
                    {
                        writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                        while ((line = reader.ReadLine()) != null && line != ".") data.AppendLine(line.StartsWith("..") ? line.Substring(1) : line);
                        // The message is saved exactly as received. An SMTP server would first add
                        // a Received trace line at its top.
                        File.WriteAllText(Path.Combine(MailDir, DateTime.Now.ToString("yyyyMMddHHmmssfff") + "-" + Guid.NewGuid().ToString("N").Substring(0, 6) + ".eml"), data.ToString());
                        data.Clear();
                        writer.WriteLine("250 OK queued");
                    }
                    else if (cmd.StartsWith("QUIT")) { writer.WriteLine("221 Bye"); break; }
                    else writer.WriteLine("250 OK");
                }
            }
        }
    }
}
