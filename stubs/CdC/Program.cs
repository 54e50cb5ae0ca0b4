// Stand-in for the Cartes du Ciel planetarium's TCP telescope server, which 005's Telescope_CdC.vb asks over
// "Socket.TCP" (a host program, not rebuilt). Usage: mono CdC.exe <port>; listens on 127.0.0.1:<port>.
// Each connection gets a greeting line, then one reply line per command line:
//   GETOBS            -> LAT:+DDdMMmSSsLON:+DDDdMMmSSsALT:<metres>mOBS:<name>   (the site SETOBS stored; LON positive west)
//   SETOBS <site>     -> OK!      stores the site in the form GETOBS gives
//   GETSCOPERADEC     -> HH:MM:SS.SS +DD:MM:SS.S   the telescope's RA (hours) and Dec (degrees)
//   SLEW <ra> <dec>   -> OK!      sends the telescope (decimal hours, degrees); it moves there at 5 degrees a second
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace CdC
{
    static class Program
    {
        static readonly object Sync = new object();
        static string site = "LAT:+00d00m00sLON:+00d00m00sALT:0mOBS:Observatory";
        static double fromRa, fromDec, toRa, toDec;
        static DateTime slewStart = DateTime.UtcNow, slewEnd = DateTime.UtcNow;

        static void Main(string[] args)
        {
            var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
            listener.Start();
            Console.WriteLine("CdC stand-in listening on 127.0.0.1:" + args[0]);
            while (true)
            {
                var client = listener.AcceptTcpClient();
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        static void Serve(TcpClient client)
        {
            using (client)
            using (var stream = client.GetStream())
            using (var reader = new StreamReader(stream))
            using (var writer = new StreamWriter(stream) { NewLine = "\r\n", AutoFlush = true })
            {
                try
                {
                    writer.WriteLine("OK! Cartes du Ciel stand-in");
                    string line;
                    while ((line = reader.ReadLine()) != null)
                        writer.WriteLine(Answer(line.Trim()));
                }
                catch (IOException) { }
            }
        }

        static string Answer(string line)
        {
            var parts = line.Split(new[] { ' ' }, 2);
            string arg = parts.Length > 1 ? parts[1].Trim() : "";
            lock (Sync)
            {
                switch (parts[0].ToUpperInvariant())
                {
                    case "GETOBS":
                        return site;
                    case "SETOBS":
                        if (arg.IndexOf("LAT:") < 0 || arg.IndexOf("LON:") < 0 || arg.IndexOf("ALT:") < 0 || arg.IndexOf("OBS:") < 0)
                            return "Failed! Bad site: " + arg;
                        site = arg;
                        return "OK!";
                    case "GETSCOPERADEC":
                        Position(out double ra, out double dec);
                        return Sexagesimal(ra, false, 2) + " " + Sexagesimal(dec, true, 1);
                    case "SLEW":
                        var v = arg.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                        if (v.Length != 2 || !double.TryParse(v[0], NumberStyles.Float, CultureInfo.InvariantCulture, out double r)
                            || !double.TryParse(v[1], NumberStyles.Float, CultureInfo.InvariantCulture, out double d) || Math.Abs(d) > 90)
                            return "Failed! Usage: SLEW <ra hours> <dec degrees>";
                        Position(out fromRa, out fromDec);
                        toRa = ((r % 24) + 24) % 24;
                        toDec = d;
                        slewStart = DateTime.UtcNow;
                        slewEnd = slewStart.AddSeconds(Math.Max(Math.Abs(RaStep() * 15), Math.Abs(toDec - fromDec)) / 5.0);
                        return "OK!";
                    default:
                        return "Failed! Unknown command: " + parts[0];
                }
            }
        }

        /// <summary>Shortest RA change from the slew start to its target, in hours.</summary>
        static double RaStep() => ((toRa - fromRa + 36) % 24) - 12;

        static void Position(out double ra, out double dec)
        {
            var now = DateTime.UtcNow;
            double f = now >= slewEnd ? 1 : (now - slewStart).TotalSeconds / (slewEnd - slewStart).TotalSeconds;
            ra = ((fromRa + f * RaStep()) % 24 + 24) % 24;
            dec = fromDec + f * (toDec - fromDec);
        }

        static string Sexagesimal(double value, bool signed, int decimals)
        {
            double a = Math.Round(Math.Abs(value) * 3600, decimals);
            int whole = (int)(a / 3600), minutes = (int)((a - whole * 3600) / 60);
            double seconds = a - whole * 3600 - minutes * 60;
            string s = whole.ToString("00") + ":" + minutes.ToString("00") + ":"
                + seconds.ToString((decimals > 0 ? "00." + new string('0', decimals) : "00"), CultureInfo.InvariantCulture);
            return signed ? (value < 0 ? "-" : "+") + s : s;
        }
    }
}
