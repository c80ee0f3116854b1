// Stand-in for the licence activation web service that 009_ObdeMex's proxy
// (WebReferenceAct.Service1, namespace http://service.example/) calls. It is a licence server,
// so it always refuses: every SOAP 1.1 operation gets an empty result element, which the proxy
// reads as an empty byte array (ActivatePd, TestQuery) or an empty string (the others). No key,
// signature or date is ever made. It listens on loopback only, where the setting
// ObdeMex_WebReferenceAct_Service1 points (http://127.0.0.1:18009/Service1.asmx).
//   mono ActivationServer.exe [prefix]       serves until killed (default http://127.0.0.1:18009/)
// Tests may run it in-process: Responder.Start() ... Dispose().
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace ActivationServer
{
    public sealed class Responder : IDisposable
    {
        public const string DefaultPrefix = "http://127.0.0.1:18009/";
        readonly HttpListener listener = new HttpListener();

        /// <summary>Each request seen: the operation name (from SOAPAction) and the request body.</summary>
        public readonly List<KeyValuePair<string, string>> Requests = new List<KeyValuePair<string, string>>();

        public static Responder Start(string prefix = DefaultPrefix)
        {
            var r = new Responder();
            r.listener.Prefixes.Add(prefix);
            r.listener.Start();
            new Thread(r.Serve) { IsBackground = true }.Start();
            return r;
        }

        void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); } catch (Exception) { return; }
                string body = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd();
                string action = (ctx.Request.Headers["SOAPAction"] ?? "").Trim('"');
                string op = action.Substring(action.LastIndexOf('/') + 1);
                lock (Requests) Requests.Add(new KeyValuePair<string, string>(op, body));
                Console.WriteLine("refused " + op);

                byte[] reply = Encoding.UTF8.GetBytes(
                    "<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                    "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" +
                    "<" + op + "Response xmlns=\"http://service.example/\"><" + op + "Result /></" + op + "Response>" +
                    "</soap:Body></soap:Envelope>");
                ctx.Response.ContentType = "text/xml; charset=utf-8";
                ctx.Response.ContentLength64 = reply.Length;
                ctx.Response.OutputStream.Write(reply, 0, reply.Length);
                ctx.Response.Close();
            }
        }

        public void Dispose()
        {
            listener.Close();
        }

        static void Main(string[] args)
        {
            string prefix = args.Length > 0 ? args[0] : DefaultPrefix;
            using (Start(prefix))
            {
                Console.WriteLine("activation server stand-in on " + prefix + " (always refuses)");
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
