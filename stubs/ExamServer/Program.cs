// Starts the exam-server stand-in: ExamServer.exe <port> [record file].
using System;
using System.IO;
using System.Threading;

namespace ExamServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int port = int.Parse(args[0]);
            string recordFile = args.Length > 1 ? args[1] : "saved-answers.txt";
            new Server(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), recordFile).Start(port);
            Console.WriteLine("Exam server listening on http://127.0.0.1:" + port + "/");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
