// Stand-in for the platform's document web services: runs PlatformServer on 127.0.0.1 until the process is stopped.
// Arguments: port sessionId userName
using System;
using System.Threading;

namespace PlatformServer
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            using (var server = new PlatformServer(int.Parse(args[0])))
            {
                server.AddSession(args[1], args[2]);
                server.Start();
                Console.WriteLine("Platform stand-in listening on " + server.BaseUrl);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
