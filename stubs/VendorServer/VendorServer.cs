// Stand-in for the vendor's web site (update and market-data files, licence pages, SMS gateway, mobile registry, usage log,
// the SOAP service of intraday data): the HTTP proxy that http_proxy=http://127.0.0.1:PORT names, so every call arrives
// here whatever host its URL names (and the SOAP URL http://127.0.0.1:PORT/Service.asmx reaches it directly).
// Usage: VendorServer.exe <port> <folder of served files> <file that keeps what is sent>
// The mobile-number registry writes MobileNumbers of the SqlClient stand-in's remote_data catalog, in the folder that
// SQLSERVER_FOLDER names, else in the program's SqlServer folder (out/app/SqlServer beside out/server).
using System;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using Mono.Data.Sqlite;

static class VendorServer
{
    static string site;
    static string received;
    static readonly object receivedLock = new object();

    static void Main(string[] args)
    {
        if (args.Length != 3)
        {
            Console.Error.WriteLine("usage: VendorServer.exe <port> <folder of served files> <file that keeps what is sent>");
            Environment.Exit(2);
        }
        site = Path.GetFullPath(args[1]);
        received = Path.GetFullPath(args[2]);
        Directory.CreateDirectory(site);
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
        listener.Start();
        Console.WriteLine("VendorServer on 127.0.0.1:" + args[0] + " serves " + site + ", keeps what is sent in " + received);
        while (true)
        {
            TcpClient client = listener.AcceptTcpClient();
            new Thread(() => Serve(client)) { IsBackground = true }.Start();
        }
    }

    static void Serve(TcpClient client)
    {
        using (client)
        using (NetworkStream stream = client.GetStream())
        {
            try
            {
                string[] requestLine = ReadLine(stream).Split(' ');
                if (requestLine.Length < 3) return;
                string host = "", expect = "", soapAction = null;
                int length = 0;
                for (string line = ReadLine(stream); line != ""; line = ReadLine(stream))
                {
                    int colon = line.IndexOf(':');
                    string name = line.Substring(0, colon).Trim().ToLowerInvariant(), value = line.Substring(colon + 1).Trim();
                    if (name == "host") host = value;
                    else if (name == "content-length") length = int.Parse(value);
                    else if (name == "expect") expect = value;
                    else if (name == "soapaction") soapAction = value.Trim('"');
                }
                if (expect.Equals("100-continue", StringComparison.OrdinalIgnoreCase))
                    Write(stream, Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue\r\n\r\n"));
                byte[] body = new byte[length];
                for (int read = 0; read < length; )
                {
                    int n = stream.Read(body, read, length - read);
                    if (n == 0) break;
                    read += n;
                }
                // A proxy is sent the absolute URL; a plain server only the path (with the host in its header).
                string target = requestLine[1];
                Uri url = new Uri(target.StartsWith("/") ? "http://" + host + target : target);
                Reply(stream, Answer(requestLine[0], url, soapAction, body));
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex.Message);
            }
        }
    }

    class Response
    {
        public int Status = 200;
        public string ContentType = "text/plain";
        public byte[] Body;
    }

    static Response Text(string text, string contentType = "text/plain")
    {
        return new Response { ContentType = contentType, Body = Encoding.UTF8.GetBytes(text) };
    }

    static Response Answer(string method, Uri url, string soapAction, byte[] body)
    {
        string page = url.Segments[url.Segments.Length - 1].ToLowerInvariant();

        // Licence and subscription pages always refuse (the callers grant only on the reply "OK").
        if (page.EndsWith(".asp") && (page.StartsWith("validate") || page.StartsWith("getvalidtilldate") || page.StartsWith("daystoexpire")))
            return Text("EXPIRED");

        // What is sent to the site is kept: SMS sends, mobile registrations, download logs, the usage log.
        if (page == "send.aspx" || page == "addmobilenumber.asp" || page.EndsWith("assistdownloaded.asp"))
        {
            Keep(method, url, body);
            if (page == "addmobilenumber.asp") Register(url);
            return Text("OK");
        }
        if (page == "fendadexused" && method == "POST")
        {
            Keep(method, url, body);
            return Text("{\"ErrNumber\":\"0\",\"ErrorText\":\"\"}", "application/json");
        }

        // The SOAP methods of com.briverel.www.Service (Namespace tempuri.org, the action in soapAction).
        if (soapAction != null && soapAction.StartsWith(Tempuri))
        {
            Response soap = Soap(soapAction.Substring(Tempuri.Length), body);
            if (soap != null) return soap;
        }

        // Everything else is a file of the site, found by the URL's path.
        string file = Path.Combine(site, Uri.UnescapeDataString(url.AbsolutePath).TrimStart('/'));
        if (method == "GET" && File.Exists(file))
            return new Response { ContentType = "application/octet-stream", Body = File.ReadAllBytes(file) };
        Console.WriteLine("404 " + url);
        return new Response { Status = 404, Body = Encoding.ASCII.GetBytes("404 Not Found") };
    }

    const string Tempuri = "http://tempuri.org/";

    // A SOAP method answers the rows of <site>/soap/<Method>/<sDate>.xml, or of <site>/soap/<Method>.xml where the
    // method takes no date, a DataSet written as XML: gzipped (General.Decompress) as its Result, with bNoData False.
    // The ticks (GetDataPB, GetDataPBCommodity) are the rows at TickTime sTickFrom, or from it on if bGetFromTickTime.
    // No file or no rows: no Result and bNoData True. The ByRef outputs come back in the order the proxy declares them.
    static Response Soap(string name, byte[] body)
    {
        string[] outputs;
        switch (name)
        {
            case "GetDataPB": case "GetDataPBCommodity": case "GetEventsForDate": case "GetMessagesForDate":
            case "GetCorrections": case "GetIDSP": case "GetTrendDecider":
                outputs = new[] { "sError", "bNoData" };
                break;
            case "GetCommodityAssist":
                outputs = new[] { "bNoData", "sError" };
                break;
            default:
                return null;
        }
        XElement request = XDocument.Load(new MemoryStream(body)).Descendants(XName.Get(name, Tempuri)).First();
        Func<string, string> input = parameter => (string)request.Element(XName.Get(parameter, Tempuri));
        string date = input("sDate"), from = input("sTickFrom"), error = "";
        string file = Path.Combine(site, "soap", date == null ? name + ".xml" : Path.Combine(name, date + ".xml"));
        byte[] result = null;
        try
        {
            if (File.Exists(file))
            {
                var data = new DataSet();
                data.ReadXml(file);
                if (from != null)
                {
                    bool onward = input("bGetFromTickTime") == "true";
                    foreach (DataTable table in data.Tables)
                        foreach (DataRow row in table.Select())
                        {
                            int order = string.CompareOrdinal(row["TickTime"].ToString(), from);
                            if (onward ? order < 0 : order != 0) row.Delete();
                        }
                    data.AcceptChanges();
                }
                if (data.Tables.Cast<DataTable>().Any(table => table.Rows.Count > 0))
                {
                    var xml = new StringWriter();
                    data.WriteXml(xml, XmlWriteMode.WriteSchema);
                    byte[] bytes = Encoding.UTF8.GetBytes(xml.ToString());
                    var packed = new MemoryStream();
                    using (var gzip = new GZipStream(packed, CompressionMode.Compress))
                        gzip.Write(bytes, 0, bytes.Length);
                    result = packed.ToArray();
                }
            }
        }
        catch (Exception ex)
        {
            error = ex.Message;
        }
        var response = new XElement(XName.Get(name + "Response", Tempuri));
        if (result != null) response.Add(new XElement(XName.Get(name + "Result", Tempuri), Convert.ToBase64String(result)));
        foreach (string output in outputs)
            response.Add(new XElement(XName.Get(output, Tempuri), output == "sError" ? error : result == null ? "true" : "false"));
        XNamespace envelope = "http://schemas.xmlsoap.org/soap/envelope/";
        return Text("<?xml version=\"1.0\" encoding=\"utf-8\"?>" + new XElement(envelope + "Envelope",
            new XAttribute(XNamespace.Xmlns + "soap", envelope), new XElement(envelope + "Body", response)), "text/xml; charset=utf-8");
    }

    // The registry's page: op=1 adds the number mn with the user name un to MobileNumbers, op=0 removes the number.
    static void Register(Uri url)
    {
        var query = url.Query.TrimStart('?').Split('&').Select(p => p.Split(new[] { '=' }, 2))
            .ToDictionary(p => p[0], p => p.Length > 1 ? Uri.UnescapeDataString(p[1]) : "");
        string folder = Environment.GetEnvironmentVariable("SQLSERVER_FOLDER");
        if (string.IsNullOrEmpty(folder)) folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "app", "SqlServer");
        using (var con = new SqliteConnection("Data Source=" + Path.Combine(folder, "remote_data.db") + ";Version=3;"))
        using (SqliteCommand cmd = con.CreateCommand())
        {
            con.Open();
            cmd.CommandText = query["op"] == "1" ? "INSERT INTO MobileNumbers (MobileNumber, Username) VALUES (@mn, @un)"
                : "DELETE FROM MobileNumbers WHERE MobileNumber = @mn";
            cmd.Parameters.AddWithValue("@mn", query["mn"]);
            cmd.Parameters.AddWithValue("@un", query["un"]);
            cmd.ExecuteNonQuery();
        }
    }

    static void Keep(string method, Uri url, byte[] body)
    {
        lock (receivedLock)
            File.AppendAllText(received, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + method + "\t" + url.AbsoluteUri +
                (body.Length > 0 ? "\t" + Encoding.UTF8.GetString(body) : "") + Environment.NewLine);
    }

    static void Reply(NetworkStream stream, Response response)
    {
        string head = "HTTP/1.1 " + response.Status + (response.Status == 200 ? " OK" : " Not Found") + "\r\n" +
            "Content-Type: " + response.ContentType + "\r\nContent-Length: " + response.Body.Length + "\r\nConnection: close\r\n\r\n";
        Write(stream, Encoding.ASCII.GetBytes(head));
        Write(stream, response.Body);
    }

    static void Write(NetworkStream stream, byte[] bytes)
    {
        stream.Write(bytes, 0, bytes.Length);
    }

    static string ReadLine(NetworkStream stream)
    {
        var line = new StringBuilder();
        for (int b = stream.ReadByte(); b != -1 && b != '\n'; b = stream.ReadByte())
            if (b != '\r') line.Append((char)b);
        return line.ToString();
    }
}
