// Stand-in for the StackBuilder subscription server (010_StackBuilderNet's SbuilderWS.SUBService,
// a sign-in/licence web service that is not available): a SOAP 1.1 responder on this machine
// that always refuses. No ticket is given (GetAuthorizationTicket2 answers nil, or one of the
// service's refusal codes "-1"/"-2"/"-3" when TicketReply says so), no user information,
// Heartbeat 0, HeartbeatSB no bytes, the CSV file "", SaveCsvFileString 1, the computations -1.
//   SubscriptionServer.exe [prefix]    default http://127.0.0.1:47310/ (the client's URL setting)
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace SubscriptionServer
{
    public class Responder
    {
        public const string DefaultPrefix = "http://127.0.0.1:47310/";
        const string Ns = "http://tempuri.org/";

        public string TicketReply;                              // null: no ticket
        public readonly List<string> Calls = new List<string>(); // operations answered, in order
        public TextWriter Log;
        HttpListener listener;

        public void Start(string prefix = DefaultPrefix)
        {
            listener = new HttpListener();
            listener.Prefixes.Add(prefix);
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Stop() => listener.Close();

        void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); } catch (Exception) { return; }
                try { Answer(context); } catch (Exception ex) { Log?.WriteLine(ex.Message); }
            }
        }

        void Answer(HttpListenerContext context)
        {
            using (var request = new StreamReader(context.Request.InputStream)) request.ReadToEnd();
            string action = (context.Request.Headers["SOAPAction"] ?? "").Trim('"');
            string op = action.Substring(action.LastIndexOf('/') + 1);
            lock (Calls) Calls.Add(op);
            Log?.WriteLine(op);

            // The value inside <opResult>, null for none (nil / void).
            string result;
            switch (op)
            {
                case "GetAuthorizationTicket2": result = TicketReply; break;
                case "GetUserInfo": case "Logout": result = null; break;
                case "Heartbeat": result = "0"; break;
                case "HeartbeatSB": case "GetCsvFileString": result = ""; break;
                case "SaveCsvFileString": result = "1"; break;
                case "GetTotalHeight": case "GetCuAreaPct": case "CalculateArea": result = "-1"; break;
                default: Reply(context, 500, "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>Unknown operation " + Escape(op) + "</faultstring></soap:Fault>"); return;
            }
            Reply(context, 200, "<" + op + "Response xmlns=\"" + Ns + "\">" +
                (result == null ? "" : "<" + op + "Result>" + Escape(result) + "</" + op + "Result>") +
                "</" + op + "Response>");
        }

        static string Escape(string s) => System.Security.SecurityElement.Escape(s);

        static void Reply(HttpListenerContext context, int status, string body)
        {
            byte[] bytes = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" + body + "</soap:Body></soap:Envelope>");
            context.Response.StatusCode = status;
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }
    }

    static class Program
    {
        static void Main(string[] args)
        {
            string prefix = args.Length > 0 ? args[0] : Responder.DefaultPrefix;
            new Responder { Log = Console.Out }.Start(prefix);
            Console.WriteLine("subscription server stand-in (always refuses) on " + prefix);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
