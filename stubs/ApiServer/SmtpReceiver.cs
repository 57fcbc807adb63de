// Stand-in for an SMTP server (stubs/ApiServer): a minimal receiver on 127.0.0.1 that takes
// EHLO/HELO, AUTH LOGIN/PLAIN (any credentials), MAIL, RCPT, DATA, RSET, NOOP and QUIT, and writes
// each message it accepts as a .eml file into a folder. It relays nothing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace ApiServer
{
    public sealed class SmtpReceiver
    {
        readonly int _port;
        readonly string _folder;
        int _count;

        public SmtpReceiver(int port, string folder)
        {
            _port = port;
            _folder = folder;
        }

        public void Start()
        {
            Directory.CreateDirectory(_folder);
            var listener = new TcpListener(IPAddress.Loopback, _port);
            listener.Start();
            new Thread(() =>
            {
                while (true)
                {
                    var client = listener.AcceptTcpClient();
                    new Thread(() => Session(client)) { IsBackground = true }.Start();
                }
            }) { IsBackground = true }.Start();
        }

        void Session(TcpClient client)
        {
            using (client)
            using (var stream = client.GetStream())
            {
                var reader = new StreamReader(stream, new UTF8Encoding(false));
                var writer = new StreamWriter(stream, new UTF8Encoding(false)) { NewLine = "\r\n", AutoFlush = true };
                string from = null;
                var rcpts = new List<string>();
                writer.WriteLine("220 127.0.0.1 ESMTP stand-in ready");
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    var cmd = line.Length >= 4 ? line.Substring(0, 4).ToUpperInvariant() : line.ToUpperInvariant();
                    var arg = line.Length > 5 ? line.Substring(5).Trim() : "";
                    switch (cmd)
                    {
                        case "EHLO":
                            writer.WriteLine("250-127.0.0.1 Hello " + arg);
                            // No STARTTLS is advertised, and a STARTTLS command falls to the 502
                            // reply below, so a client set to require TLS cannot send here, unlike
                            // a real server that offers it.
                            writer.WriteLine("250-AUTH LOGIN PLAIN");
                            writer.WriteLine("250-8BITMIME");
                            writer.WriteLine("250 OK");
                            break;
                        case "HELO":
                            writer.WriteLine("250 127.0.0.1 Hello " + arg);
                            break;
                        // Credentials are read and discarded, and every PLAIN or LOGIN attempt
                        // ends in 235; a real server checks them and answers 535 to a bad login.
                        case "AUTH":
                            var parts = arg.Split(' ');
                            if (parts[0].Equals("PLAIN", StringComparison.OrdinalIgnoreCase))
                            {
                                if (parts.Length < 2) { writer.WriteLine("334 "); reader.ReadLine(); }
                                writer.WriteLine("235 2.7.0 Authentication successful");
                            }
                            else if (parts[0].Equals("LOGIN", StringComparison.OrdinalIgnoreCase))
                            {
                                if (parts.Length < 2) { writer.WriteLine("334 VXNlcm5hbWU6"); reader.ReadLine(); }
                                writer.WriteLine("334 UGFzc3dvcmQ6");
                                reader.ReadLine();
                                writer.WriteLine("235 2.7.0 Authentication successful");
                            }
                            else writer.WriteLine("504 5.5.4 Unrecognized authentication type");
                            break;
                        case "MAIL":
                            from = Address(arg);
                            rcpts.Clear();
                            writer.WriteLine("250 2.1.0 OK");
                            break;
                        case "RCPT":
                            if (from == null) { writer.WriteLine("503 5.5.1 MAIL first"); break; }
                            rcpts.Add(Address(arg));
                            writer.WriteLine("250 2.1.5 OK");
                            break;
                        case "DATA":
                            if (from == null || rcpts.Count == 0) { writer.WriteLine("503 5.5.1 MAIL and RCPT first"); break; }
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                            var body = new StringBuilder();
                            string l;
                            while ((l = reader.ReadLine()) != null && l != ".")
                                body.Append(l.StartsWith("..") ? l.Substring(1) : l).Append("\r\n");
                            var file = Save(from, rcpts, body.ToString());
                            writer.WriteLine("250 2.0.0 OK queued as " + Path.GetFileNameWithoutExtension(file));
                            from = null;
                            rcpts.Clear();
                            break;
                        case "RSET":
                            from = null;
                            rcpts.Clear();
                            writer.WriteLine("250 2.0.0 OK");
                            break;
                        case "NOOP":
                            writer.WriteLine("250 2.0.0 OK");
                            break;
                        case "QUIT":
                            writer.WriteLine("221 2.0.0 Bye");
                            return;
                        default:
                            writer.WriteLine("502 5.5.2 Command not implemented");
                            break;
                    }
                }
            }
        }

        static string Address(string arg)
        {
            var i = arg.IndexOf('<');
            var j = arg.IndexOf('>');
            return i >= 0 && j > i ? arg.Substring(i + 1, j - i - 1) : arg.Substring(arg.IndexOf(':') + 1).Trim();
        }

        string Save(string from, List<string> rcpts, string message)
        {
            var n = Interlocked.Increment(ref _count);
            var path = Path.Combine(_folder, $"{DateTime.Now:yyyyMMdd-HHmmss-fff}-{n}.eml");
            var head = "X-Envelope-From: " + from + "\r\nX-Envelope-To: " + string.Join(", ", rcpts) + "\r\n";
            File.WriteAllText(path, head + message, new UTF8Encoding(false));
            Console.WriteLine($"{DateTime.Now:HH:mm:ss} SMTP {from} -> {string.Join(", ", rcpts)} saved {path}");
            return path;
        }
    }
}
