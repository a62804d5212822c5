// Stand-in for the licence service: it ALWAYS refuses. Written from the client's calls only
// (Auth_InfusionSoft2): "licence.ping" is answered, "licence.isUserAuthorized" always answers
// "notfound", and any other method gets an XML-RPC fault. No registration is ever found or
// authorised.
// Usage: mono LicenceServer.exe [port]   (default 8765; listens on http://127.0.0.1:<port>/)
using System;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;

namespace LicenceServer
{
    public class RefusingLicenceServer
    {
        public const int DefaultPort = 8765;
        private readonly HttpListener _listener = new HttpListener();

        public RefusingLicenceServer(int port)
        {
            _listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
        }

        public void Start()
        {
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            _listener.Close();
        }

        private void Serve()
        {
            while (true)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); }
                catch (Exception) { return; }   // stopped
                string method = "";
                try
                {
                    var doc = new XmlDocument();
                    doc.Load(ctx.Request.InputStream);
                    method = doc.SelectSingleNode("/methodCall/methodName")?.InnerText ?? "";
                }
                catch (XmlException) { }
                byte[] body = Encoding.UTF8.GetBytes(Answer(method));
                ctx.Response.ContentType = "text/xml";
                ctx.Response.ContentLength64 = body.Length;
                ctx.Response.OutputStream.Write(body, 0, body.Length);
                ctx.Response.Close();
            }
        }

        private static string Answer(string method)
        {
            string value;
            if (method == "licence.ping")
                value = "<boolean>1</boolean>";
            else if (method == "licence.isUserAuthorized")
                value = "<struct><member><name>status</name><value><string>notfound</string></value></member></struct>";
            else
                return "<?xml version=\"1.0\"?><methodResponse><fault><value><struct>" +
                       "<member><name>faultCode</name><value><int>-32601</int></value></member>" +
                       "<member><name>faultString</name><value><string>Unknown method</string></value></member>" +
                       "</struct></value></fault></methodResponse>";
            return "<?xml version=\"1.0\"?><methodResponse><params><param><value>" + value +
                   "</value></param></params></methodResponse>";
        }

        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : DefaultPort;
            var server = new RefusingLicenceServer(port);
            server.Start();
            Console.WriteLine("Licence server stand-in (always refuses) on http://127.0.0.1:" + port + "/");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
