// Stand-in for the maker's update/notice server (the cgi-bin scripts the programs call), which can't be had here.
// It listens on 127.0.0.1 only, answers every query with "ExcelDiff/<latest version>" and logs each query's
// parameters (Type, ExcelDiffVer, …) one line a query, so a run can be checked.
// Usage: mono UpdateServer.exe <port> <latest version, e.g. 530> [log file]
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;

namespace UpdateServer
{
    public class UpdateServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly string latestVersion;
        private readonly string logFile;

        /// <summary>Each query received, as its path and query string.</summary>
        public List<string> Queries { get; } = new List<string>();

        public UpdateServer(int port, string latestVersion, string logFile = null)
        {
            this.latestVersion = latestVersion;
            this.logFile = logFile;
            listener.Prefixes.Add($"http://127.0.0.1:{port}/");
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                var line = Uri.UnescapeDataString(context.Request.Url.PathAndQuery);
                lock (Queries)
                {
                    Queries.Add(line);
                    Console.WriteLine(line);
                    if (logFile != null) File.AppendAllText(logFile, line + Environment.NewLine);
                }
                var body = Encoding.ASCII.GetBytes("ExcelDiff/" + latestVersion + "\n");
                context.Response.ContentType = "text/plain";
                context.Response.OutputStream.Write(body, 0, body.Length);
                context.Response.Close();
            }
        }

        public void Dispose()
        {
            listener.Close();
        }

        public static void Main(string[] args)
        {
            using (new UpdateServer(int.Parse(args[0]), args[1], args.ElementAtOrDefault(2)))
            {
                Console.WriteLine($"listening on http://127.0.0.1:{args[0]}/ (latest version {args[1]})");
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
