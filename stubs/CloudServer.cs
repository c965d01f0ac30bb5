// Stand-in for the cloud server (a server that commands other machines): an HTTP listener on this machine
// that relays the Modbus frames the program sends for one controller id to the controller stand-in,
// locks the controller to the first host id that uses it and answers hostiderror004 to any other host
// until it is unlocked.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;

namespace Stubs
{
    public class CloudServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly Controller controller;
        private readonly string controllerId;
        public string LockedBy;

        public CloudServer(Controller controller, string controllerId, int port)
        {
            this.controller = controller;
            this.controllerId = controllerId;
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            new Thread(Run) { IsBackground = true }.Start();
        }

        private void Run()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); } catch (Exception) { return; }
                string body = new StreamReader(ctx.Request.InputStream).ReadToEnd();
                byte[] answer = Encoding.ASCII.GetBytes(Answer(ctx.Request.Url.AbsolutePath.Trim('/'), ctx.Request.QueryString["id"], ctx.Request.QueryString["host"], body));
                ctx.Response.OutputStream.Write(answer, 0, answer.Length);
                ctx.Response.Close();
            }
        }

        public string Answer(string verb, string id, string host, string hex)
        {
            lock (this)
            {
                if (id != controllerId) return "err iderror001";
                if (verb == "unlock") { LockedBy = null; return "ok"; }
                if (LockedBy != null && LockedBy != host) return "err hostiderror004";
                LockedBy = host;
                byte[] req = Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray();
                byte[] rep = controller.Handle(req);
                return "ok " + (rep == null ? "" : BitConverter.ToString(rep).Replace("-", ""));
            }
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
