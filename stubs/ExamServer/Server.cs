// Stands in for the exam server (OES and ERA) that the practical client and the secure browser call.
// It answers each endpoint from the DataSet files in its data folder (data/items.xml maps the ids
// a request carries to an item; data/<item id>/<endpoint>.xml is the answer for that item) and
// appends every saved answer and ERA status report to a record file, one JSON line each.
// It reads HTTP/1.1 from a TcpListener itself: the callers POST without a body and, under Mono,
// without a Content-Length, which Mono's HttpListener refuses with 411.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Security;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Web;
using System.Web.Script.Serialization;

namespace ExamServer
{
    public class Request
    {
        public string Method, Path, Body;
        public NameValueCollection Query, Headers = new NameValueCollection();
    }

    public class Server
    {
        private readonly string dataFolder;
        private readonly string recordFile;
        private readonly DataSet items = new DataSet();
        private TcpListener listener;
        // Path without the leading "/" -> handler; a key ending in "/" answers every path below it.
        // A handler returns the body, or null for 404 Not Found.
        private readonly Dictionary<string, Func<Request, byte[]>> handlers = new Dictionary<string, Func<Request, byte[]>>();

        public Server(string dataFolder, string recordFile)
        {
            this.dataFolder = dataFolder;
            this.recordFile = recordFile;
            items.ReadXml(Path.Combine(dataFolder, "items.xml"));
            foreach (string name in new[] { "getPracticalQuestionbyID", "getPracticalPreLoadSettings", "checkPracticalAnswer" })
            {
                handlers["practical/" + name] = request => ItemFile(request, name);
                handlers["practicalGateway/" + name] = request => ItemFile(request, name);
            }
            handlers["practical/getERATracPracticalAnswerJSON"] = request => ItemFile(request, "getERATracPracticalAnswerJSON");
            handlers["practical/savecandidateAnswer"] = SaveCandidateAnswer;
            handlers["resources/WebFiles/images/"] = request => DataFile("images", Path.GetFileName(request.Path));
            // The secure browser hands the practical its own exam-server address, which ends in OES/.
            foreach (string key in handlers.Keys.ToList())
            {
                handlers["OES/" + key] = handlers[key];
            }
            handlers["ERA/"] = request => { Record(request); return new byte[0]; };
            // The secure browser's start: the system check's speed file, time and update information
            // (data/update.xml), the venue the server at the requested host is registered to, or the
            // one named by venueCode (data/venues.xml), and the online event list (data/events.xml).
            handlers["OES/examClient/speedTest"] = request => new byte[1024 * 1024];
            handlers["OES/examClient/utcDateTime"] = request => Encoding.UTF8.GetBytes(DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"));
            handlers["OES/examClient/get"] = request => DataFile("", "update.xml");
            handlers["OES/connectionParam/PostCon"] = handlers["OES//connectionParam/PostCon"] = Venue;
            handlers["examClient/getEvents"] = request => DataFile("", "events.xml");
            // The secure browser's main window and exam page: the supervisor password of the venue (as
            // above), an event's settings (data/eventConfig.xml, the rows of eventId), the start-up update
            // information with its installer (data/download), and each evidence file sent, recorded by name.
            handlers["OES/examClient/getSupervisorPwd"] = SupervisorPassword;
            handlers["OES/examClient/eventConfig"] = EventConfig;
            handlers["OES/updater"] = request => DataFile("", "update.xml");
            handlers["OES/examClient/download/"] = request => DataFile("download", Path.GetFileName(request.Path));
            handlers["OES/examClient/uploadEvidence"] = request => { request.Query["file"] = Regex.Match(request.Body, "filename=\"([^\"]*)\"").Groups[1].Value; Record(request); return new byte[0]; };
        }

        /// <summary>Listens on the port (0: a free one) and returns the port.</summary>
        public int Start(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(Listen) { IsBackground = true }.Start();
            return ((IPEndPoint)listener.LocalEndpoint).Port;
        }

        public void Stop()
        {
            listener.Stop();
        }

        private void Listen()
        {
            while (true)
            {
                TcpClient client;
                try { client = listener.AcceptTcpClient(); }
                catch (Exception) { return; }
                ThreadPool.QueueUserWorkItem(_ => Answer(client));
            }
        }

        // One request per connection, answered with "Connection: close".
        private void Answer(TcpClient client)
        {
            using (client)
            {
                try
                {
                    NetworkStream stream = client.GetStream();
                    Request request = ReadRequest(stream);
                    string key = handlers.Keys.Where(k => k == request.Path || (k.EndsWith("/") && request.Path.StartsWith(k))).OrderByDescending(k => k.Length).FirstOrDefault();
                    byte[] body;
                    string status;
                    try
                    {
                        body = key == null ? null : handlers[key](request);
                        status = body == null ? "404 Not Found" : "200 OK";
                    }
                    catch (Exception ex)
                    {
                        Console.Error.WriteLine(request.Path + ": " + ex);
                        body = null;
                        status = "500 Internal Server Error";
                    }
                    body = body ?? new byte[0];
                    byte[] head = Encoding.ASCII.GetBytes("HTTP/1.1 " + status + "\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n\r\n");
                    stream.Write(head, 0, head.Length);
                    stream.Write(body, 0, body.Length);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine(ex.Message);
                }
            }
        }

        private static Request ReadRequest(Stream stream)
        {
            string[] requestLine = ReadLine(stream).Split(' ');
            // Through a proxy the request names the whole address; it is answered whatever the host.
            string address = requestLine[1].StartsWith("http://") ? requestLine[1].Substring(requestLine[1].IndexOf('/', 7)) : requestLine[1];
            string[] target = address.Split(new[] { '?' }, 2);
            var request = new Request
            {
                Method = requestLine[0],
                Path = Uri.UnescapeDataString(target[0]).TrimStart('/'),
                Query = HttpUtility.ParseQueryString(target.Length > 1 ? target[1] : "")
            };
            for (string line = ReadLine(stream); line != ""; line = ReadLine(stream))
            {
                int colon = line.IndexOf(':');
                request.Headers.Add(line.Substring(0, colon), line.Substring(colon + 1).Trim());
            }
            byte[] body = new byte[int.Parse(request.Headers["Content-Length"] ?? "0")];
            for (int read = 0, count; read < body.Length && (count = stream.Read(body, read, body.Length - read)) > 0; read += count) { }
            request.Body = Encoding.UTF8.GetString(body);
            return request;
        }

        private static string ReadLine(Stream stream)
        {
            var line = new StringBuilder();
            for (int b = stream.ReadByte(); b != -1 && b != '\n'; b = stream.ReadByte())
            {
                if (b != '\r')
                    line.Append((char)b);
            }
            return line.ToString();
        }

        // The item language the request names: through the candidate exam item when the request
        // carries one, else through the item and language ids. Every query value whose name is a
        // column of the table must match; null when no row does.
        private DataRow FindItemLanguage(NameValueCollection query)
        {
            if (query["candidateExamItemId"] == null)
            {
                return FindRow(items.Tables["ItemLanguage"], query);
            }
            DataRow examItem = FindRow(items.Tables["CandidateExamItem"], query);
            return examItem == null ? null : items.Tables["ItemLanguage"].Select("ITEMLANGUAGEID = '" + examItem["FKITEMLANGUAGEID"] + "'").FirstOrDefault();
        }

        private static DataRow FindRow(DataTable table, NameValueCollection query)
        {
            string[] keys = query.AllKeys.Where(k => k != null && table.Columns.Contains(k)).ToArray();
            return keys.Length == 0 ? null : table.Rows.Cast<DataRow>().FirstOrDefault(row => keys.All(k => (string)row[k] == query[k]));
        }

        // Unknown ids get an empty body, as the server sends when it has nothing for them.
        private byte[] ItemFile(Request request, string name)
        {
            DataRow itemLanguage = FindItemLanguage(request.Query);
            return (itemLanguage == null ? null : DataFile((string)itemLanguage["FKITEMID"], name + ".xml")) ?? new byte[0];
        }

        private byte[] DataFile(string folder, string fileName)
        {
            string file = Path.Combine(dataFolder, folder, fileName);
            return File.Exists(file) ? File.ReadAllBytes(file) : null;
        }

        private byte[] SaveCandidateAnswer(Request request)
        {
            DataRow itemLanguage = FindItemLanguage(request.Query);
            bool saved = itemLanguage != null && (string)itemLanguage["FKITEMID"] == request.Query["itemID"];
            if (saved)
            {
                Record(request);
            }
            return Encoding.UTF8.GetBytes(saved ? "true" : "false");
        }

        private byte[] Venue(Request request)
        {
            var venues = new DataSet();
            venues.ReadXml(Path.Combine(dataFolder, "venues.xml"));
            string code = request.Query["venueCode"], host = request.Headers["Host"].Split(':')[0];
            DataRow venue = venues.Tables[0].Rows.Cast<DataRow>().FirstOrDefault(row => code != null ? row["venueCode"].ToString() == code : row["host"].ToString() == host);
            return venue == null ? null : Encoding.UTF8.GetBytes("<properties><entry key=\"*venueCode\">" + SecurityElement.Escape(venue["venueCode"].ToString())
                + "</entry><entry key=\"*supervisorPassword\">" + SecurityElement.Escape(venue["supervisorPassword"].ToString()) + "</entry></properties>");
        }

        private byte[] SupervisorPassword(Request request)
        {
            var venues = new DataSet();
            venues.ReadXml(Path.Combine(dataFolder, "venues.xml"));
            DataRow venue = venues.Tables[0].Rows.Cast<DataRow>().FirstOrDefault(row => request.Query["venueCode"] == null || row["venueCode"].ToString() == request.Query["venueCode"]);
            return Encoding.UTF8.GetBytes(venue == null ? "" : venue["supervisorPassword"].ToString());
        }

        private byte[] EventConfig(Request request)
        {
            var events = new DataSet();
            events.ReadXml(Path.Combine(dataFolder, "eventConfig.xml"));
            foreach (DataRow row in events.Tables[0].Rows.Cast<DataRow>().Where(row => row["EventId"].ToString() != request.Query["eventId"]).ToList())
            {
                row.Delete();
            }
            return Encoding.UTF8.GetBytes(events.GetXml());
        }

        private void Record(Request request)
        {
            var values = new Dictionary<string, string> { { "path", request.Path }, { "Cookie", request.Headers["Cookie"] } };
            foreach (string key in request.Query.AllKeys.Where(k => k != null))
            {
                values[key] = request.Query[key];
            }
            lock (handlers)
            {
                File.AppendAllText(recordFile, new JavaScriptSerializer().Serialize(values) + Environment.NewLine);
            }
        }
    }
}
