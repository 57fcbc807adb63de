// Stand-in for the outside web services that MerchantUltimate calls (carriers, marketplaces,
// dropshipping warehouses, label converter) and for an SMTP server. None of them can be reached
// here, so this small console program answers on 127.0.0.1 the paths, headers and bodies the
// project's code sends, computing every answer from the request and keeping what it created in
// memory while it runs.
//
//   mono ApiServer.exe [httpPort=8089] [smtpPort=2525] [--mail DIR (./mail)] [--step-minutes N (1)]
//
// --step-minutes: minutes between two tracking steps of a shipment this server created
// (created, picked up, in transit, out for delivery, delivered); 0 = delivered at once.
// Each service is one file under Services/ that implements IService and registers its routes.
using System;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Threading;

namespace ApiServer
{
    public static class Program
    {
        public static int HttpPort = 8089;

        public static int Main(string[] args)
        {
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            int smtpPort = 2525;
            string mailDir = "mail";
            var positional = 0;
            for (int i = 0; i < args.Length; i++)
            {
                switch (args[i])
                {
                    case "--mail": mailDir = args[++i]; break;
                    case "--step-minutes": Store.StepMinutes = double.Parse(args[++i], CultureInfo.InvariantCulture); break;
                    default:
                        if (positional++ == 0) HttpPort = int.Parse(args[i]); else smtpPort = int.Parse(args[i]);
                        break;
                }
            }

            var router = new Router();
            foreach (var t in typeof(Program).Assembly.GetTypes()
                         .Where(t => typeof(IService).IsAssignableFrom(t) && !t.IsInterface && !t.IsAbstract)
                         .OrderBy(t => t.Name))
                ((IService)Activator.CreateInstance(t)).Register(router);

            var listener = new HttpListener();
            listener.Prefixes.Add($"http://127.0.0.1:{HttpPort}/");
            listener.Start();
            new SmtpReceiver(smtpPort, mailDir).Start();

            Console.WriteLine($"ApiServer (stand-in) HTTP on http://127.0.0.1:{HttpPort}/, SMTP on 127.0.0.1:{smtpPort} -> {mailDir}");
            foreach (var r in router.Describe()) Console.WriteLine("  " + r);
            Console.Out.Flush();

            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (HttpListenerException) { break; }
                ThreadPool.QueueUserWorkItem(_ =>
                {
                    Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
                    try { router.Serve(ctx, Console.Out); }
                    catch (Exception ex) { Console.WriteLine("error: " + ex.Message); }
                    Console.Out.Flush();
                });
            }
            return 0;
        }

        /// <summary>This server's base URL, for answers that point back at it.</summary>
        public static string BaseUrl => $"http://127.0.0.1:{HttpPort}";
    }
}
