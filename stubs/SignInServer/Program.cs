// Stand-in for the sign-in service: runs SignInServer on 127.0.0.1 until the process is stopped.
// Arguments: port projectId apiKey email password [permission ...]
using System;
using System.Linq;
using System.Threading;

namespace SignInServer
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            using (var server = new SignInServer(int.Parse(args[0]), args[1], args[2]))
            {
                server.AddUser("user-1", args[3], args[4], args.Skip(5).ToArray());
                server.Start();
                Console.WriteLine("Sign-in stand-in listening on " + server.BaseUrl);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
