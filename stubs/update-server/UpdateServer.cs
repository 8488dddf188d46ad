// Stand-in for the studio's update server (http://www.studio-updates.example/updates.xml): a
// loopback HTTP server that answers GET .../updates.xml with the updates.xml kept beside this file
// (or the file given). The studio reaches it through Mono's http_proxy setting, so every request
// comes in proxy form and only its path counts. Run with Mono's C# shell:
//     csharp stubs/update-server/UpdateServer.cs [-- PORT [FILE]]      (PORT defaults to 8631)
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;

string[] a = Args;
int port = a.Length > 0 ? int.Parse(a[0]) : 8631;
string file = a.Length > 1 ? a[1] : Path.Combine(Path.GetDirectoryName(Path.GetFullPath(Environment.GetCommandLineArgs()[1])), "updates.xml");
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine("Serving " + file + " on 127.0.0.1:" + port);
while (true) {
    using (TcpClient c = listener.AcceptTcpClient()) try {
        NetworkStream s = c.GetStream();
        var r = new StreamReader(s, Encoding.ASCII);
        string line = r.ReadLine() ?? "";
        while (!string.IsNullOrEmpty(r.ReadLine())) { }
        string[] req = line.Split(' ');
        bool ok = req.Length > 1 && req[0] == "GET" && req[1].EndsWith("/updates.xml") && File.Exists(file);
        byte[] body = ok ? File.ReadAllBytes(file) : Encoding.ASCII.GetBytes("Not found");
        string head = (ok ? "HTTP/1.1 200 OK\r\nContent-Type: text/xml" : "HTTP/1.1 404 Not Found\r\nContent-Type: text/plain")
            + "\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n\r\n";
        byte[] h = Encoding.ASCII.GetBytes(head);
        s.Write(h, 0, h.Length);
        s.Write(body, 0, body.Length);
        Console.WriteLine(line + " -> " + (ok ? 200 : 404));
    } catch (IOException) { }   // the client went away
}
