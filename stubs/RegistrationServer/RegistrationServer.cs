// STAND-IN for the registration and feedback web servers that frmRegistration and frmFeedBack (003) POST to
// (http://registration.example/..., http://www.feedback.example/...). It is meant to be the program's HTTP proxy,
// so the addresses in the code stay: Mono's HttpWebRequest honours http_proxy.
//   mono RegistrationServer.exe [port, default 8118] [folder, default "received"]
//   http_proxy=http://127.0.0.1:8118 MONO_IOMAP=all xvfb-run -a mono Start.exe
// It listens on 127.0.0.1 only and accepts any Host (the Host header keeps the code's address). Each request body
// is stored in a file of the folder, and the answer is a short acknowledgement. It never issues a licence code.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Stubs
{
    public static class RegistrationServer
    {
        public const string Answer = "Received by the local stand-in. No licence code is issued here.";

        public static void Main(string[] args)
        {
            int port = Start(args.Length > 0 ? int.Parse(args[0]) : 8118, args.Length > 1 ? args[1] : "received");
            Console.WriteLine("listening on 127.0.0.1:" + port);
            Thread.Sleep(Timeout.Infinite);
        }

        /// <summary>Starts listening (port 0: any free port) on a background thread; returns the port.</summary>
        public static int Start(int port, string folder)
        {
            Directory.CreateDirectory(folder);
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            var t = new Thread(() => { while (true) Serve(listener.AcceptTcpClient(), folder); }) { IsBackground = true };
            t.Start();
            return ((IPEndPoint)listener.LocalEndpoint).Port;
        }

        private static void Serve(TcpClient client, string folder)
        {
            using (client)
            using (NetworkStream s = client.GetStream())
            {
                try
                {
                    string head = ReadHead(s), target = head.Split(' ')[1];
                    int length = 0;
                    foreach (string line in head.Split(new[] { "\r\n" }, StringSplitOptions.None))
                    {
                        if (line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase)) length = int.Parse(line.Substring(15).Trim());
                        if (line.StartsWith("Expect:", StringComparison.OrdinalIgnoreCase)) Write(s, "HTTP/1.1 100 Continue\r\n\r\n");
                    }
                    var body = new byte[length];
                    for (int n = 0; n < length; ) { int r = s.Read(body, n, length - n); if (r <= 0) break; n += r; }
                    string name = DateTime.Now.ToString("yyyyMMdd-HHmmss-fffffff") + "-" + new string(Array.ConvertAll(target.ToCharArray(), c => char.IsLetterOrDigit(c) || c == '.' ? c : '_')) + ".txt";
                    File.WriteAllBytes(Path.Combine(folder, name), body);
                    byte[] answer = Encoding.UTF8.GetBytes(Answer);
                    Write(s, "HTTP/1.1 200 OK\r\nContent-Type: text/plain; charset=utf-8\r\nContent-Length: " + answer.Length + "\r\nConnection: close\r\n\r\n");
                    s.Write(answer, 0, answer.Length);
                }
                catch (Exception ex) { Console.Error.WriteLine(ex.Message); }
            }
        }

        private static string ReadHead(Stream s)
        {
            var sb = new StringBuilder();
            int b;
            while (!sb.ToString().EndsWith("\r\n\r\n") && (b = s.ReadByte()) >= 0) sb.Append((char)b);
            return sb.ToString();
        }

        private static void Write(Stream s, string text)
        {
            byte[] b = Encoding.ASCII.GetBytes(text);
            s.Write(b, 0, b.Length);
        }
    }
}
