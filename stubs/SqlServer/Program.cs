// Stand-in for SQL Server (not the real product): a small TDS server for the project's tests and
// start script. It listens on 127.0.0.1 (port 1433 by default), answers SQL Server Browser (SSRP)
// requests on UDP 1434 so that "localhost\<instance>" finds it, and keeps each catalog in a SQLite
// file in the data folder, translating the T-SQL it is sent (see TSql.cs).
//
//   dotnet SqlServer.dll --data <folder> [--port 1433] [--schema <file.sql>] [--database <name>]
//   dotnet SqlServer.dll --data <folder> --run <file.sql> --database <name>   (run a script and exit)
//
// --schema: a T-SQL script that is run into every catalog when it is first created.
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            string data = "data", schema = null, run = null, database = "OfficeToolsPro";
            int port = 1433;
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--data": data = args[i + 1]; break;
                    case "--port": port = int.Parse(args[i + 1]); break;
                    case "--schema": schema = args[i + 1]; break;
                    case "--run": run = args[i + 1]; break;
                    case "--database": database = args[i + 1]; break;
                }
            }
            var catalogs = new CatalogStore(data, schema, database);
            if (run != null)
            {
                using var catalog = catalogs.Open(database);
                foreach (var result in catalog.Execute(File.ReadAllText(run), null))
                    if (result.Error != null) { Console.Error.WriteLine(result.Error.Message); return 1; }
                return 0;
            }
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(() => Browser(port)) { IsBackground = true }.Start();
            Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {Path.GetFullPath(data)}");
            while (true)
            {
                var client = listener.AcceptTcpClient();
                client.NoDelay = true;
                new Thread(() => new TdsSession(client, catalogs).Run()) { IsBackground = true }.Start();
            }
        }

        // SSRP: a CLNT_UCAST_INST (0x04) or CLNT_BCAST_EX/CLNT_UCAST_EX (0x02/0x03) request is
        // answered with SVR_RESP (0x05) naming the TCP port, whatever instance is asked for.
        static void Browser(int port)
        {
            try
            {
                using var udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, 1434));
                while (true)
                {
                    var from = new IPEndPoint(IPAddress.Any, 0);
                    byte[] request = udp.Receive(ref from);
                    if (request.Length == 0 || request[0] < 0x02 || request[0] > 0x04) continue;
                    string instance = request[0] == 0x04 ? Encoding.ASCII.GetString(request, 1, request.Length - 1).TrimEnd('\0') : "MSSQLSERVER";
                    string text = $"ServerName;{Environment.MachineName};InstanceName;{instance};IsClustered;No;Version;10.50.1600.1;tcp;{port};;";
                    byte[] body = Encoding.ASCII.GetBytes(text);
                    byte[] reply = new byte[3 + body.Length];
                    reply[0] = 0x05;
                    BitConverter.GetBytes((ushort)body.Length).CopyTo(reply, 1);
                    body.CopyTo(reply, 3);
                    udp.Send(reply, reply.Length, from);
                }
            }
            catch (SocketException e)
            {
                Console.Error.WriteLine("SSRP on UDP 1434 not available: " + e.Message);
            }
        }
    }
}
