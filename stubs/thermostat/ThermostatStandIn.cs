// Stand-in for the USB thermostat that USBtermostateClass talks to: answers its serial frames
// (STX, payload, ETX, XOR) on a pseudo-terminal linked as /dev/ttyUSB<N>, where Mono's port scan finds it.
// Temperatures drift toward an ambient value, the relay heats while on and follows the work mode.
// Run: mono ThermostatStandIn.exe [/dev/ttyUSB90 [/dev/ttyUSB91 ...]]  (as root; one thermostat per link;
// SIGTERM or Ctrl+C ends it). The program opening the port needs LD_PRELOAD=libptyfix.so (see ptyfix.c).
using System;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using Mono.Unix;
using Mono.Unix.Native;

namespace ThermostatStandIn
{
    public class StandInThermostat
    {
        [DllImport("libc", SetLastError = true)] static extern int posix_openpt(int flags);
        [DllImport("libc")] static extern int grantpt(int fd);
        [DllImport("libc")] static extern int unlockpt(int fd);
        [DllImport("libc")] static extern IntPtr ptsname(int fd);
        [DllImport("libc", SetLastError = true)] static extern int open(string path, int flags);
        [DllImport("libc")] static extern int tcgetattr(int fd, byte[] termios);
        [DllImport("libc")] static extern void cfmakeraw(byte[] termios);
        [DllImport("libc")] static extern int tcsetattr(int fd, int when, byte[] termios);
        [DllImport("libc", SetLastError = true)] static extern IntPtr read(int fd, byte[] buf, IntPtr count);
        [DllImport("libc")] static extern IntPtr write(int fd, byte[] buf, IntPtr count);
        [DllImport("libc")] static extern int symlink(string target, string link);
        [DllImport("libc")] static extern int unlink(string path);

        public readonly string Link;
        int master;
        readonly Random rnd;
        DateTime last = DateTime.Now;

        // Device state.
        public double TempIn, TempExt;
        double ambientIn, ambientExt;
        public bool Relay;
        public int WorkMode = 1;   // 1 Automatic, 2 PCControl, 3 PCManual
        public int Sensor = 1;     // 1 Internal, 2 External
        public double PotOnMin = 0, PotOnMax = 30, PotOffMin = 0, PotOffMax = 30, PcOn = 10, PcOff = 12;
        public string Id;

        public StandInThermostat(string link)
        {
            Link = link;
            rnd = new Random(link.GetHashCode());
            ambientIn = 20 + rnd.NextDouble() * 3;
            ambientExt = 12 + rnd.NextDouble() * 3;
            TempIn = ambientIn; TempExt = ambientExt;
            Id = "Thermostat " + link.Substring(link.Length - 2);
        }

        /// <summary>Opens the pseudo-terminal, links it and answers on a background thread.</summary>
        public void Start()
        {
            master = posix_openpt(2 | 0x100); // O_RDWR | O_NOCTTY
            if (master < 0 || grantpt(master) != 0 || unlockpt(master) != 0)
                throw new InvalidOperationException("no pseudo-terminal: errno " + Marshal.GetLastWin32Error());
            string slave = Marshal.PtrToStringAnsi(ptsname(master));
            // Keeping the slave open lets the program close and reopen the port; raw mode stops echo.
            int s = open(slave, 2 | 0x100);
            byte[] tio = new byte[256];
            tcgetattr(s, tio); cfmakeraw(tio); tcsetattr(s, 0, tio);
            unlink(Link);
            if (symlink(slave, Link) != 0) throw new InvalidOperationException("cannot link " + Link);
            AppDomain.CurrentDomain.ProcessExit += (o, e) => Stop();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Stop() { unlink(Link); }

        void Serve()
        {
            byte[] buf = new byte[256], one = new byte[64];
            int len = 0;
            while (true)
            {
                int n = (int)read(master, one, (IntPtr)one.Length);
                if (n <= 0) { Thread.Sleep(50); continue; }
                for (int i = 0; i < n && len < buf.Length; i++) buf[len++] = one[i];
                // Drop bytes before STX, then answer each whole frame.
                while (len > 0)
                {
                    int stx = Array.IndexOf(buf, (byte)0x02, 0, len);
                    if (stx < 0) { len = 0; break; }
                    if (stx > 0) { Array.Copy(buf, stx, buf, 0, len - stx); len -= stx; }
                    int etx = Array.IndexOf(buf, (byte)0x03, 1, len - 1);
                    if (etx < 0 || etx + 1 >= len) break;
                    byte x = 0;
                    for (int i = 0; i <= etx; i++) x ^= buf[i];
                    if (x == buf[etx + 1])
                    {
                        byte[] payload = new byte[etx - 1];
                        Array.Copy(buf, 1, payload, 0, payload.Length);
                        byte[] reply = Answer(payload);
                        if (reply != null) Send(reply);
                    }
                    Array.Copy(buf, etx + 2, buf, 0, len - etx - 2);
                    len -= etx + 2;
                }
            }
        }

        void Send(byte[] payload)
        {
            byte[] f = new byte[payload.Length + 3];
            f[0] = 0x02;
            payload.CopyTo(f, 1);
            f[payload.Length + 1] = 0x03;
            for (int i = 0; i < f.Length - 1; i++) f[f.Length - 1] ^= f[i];
            write(master, f, (IntPtr)f.Length);
        }

        static byte[] Text(string s) { return Encoding.UTF8.GetBytes(s); }
        static byte[] Temp(double t) { return Text(t.ToString("F2", CultureInfo.InvariantCulture)); }
        double Knob(double min, double max, double pos) { return min + pos * (max - min); }

        /// <summary>Lets the temperatures drift for the time since the last request and regulates.</summary>
        void Advance()
        {
            DateTime now = DateTime.Now;
            double dt = Math.Min((now - last).TotalSeconds, 600);
            last = now;
            for (; dt > 0; dt -= 0.1)
            {
                double h = Math.Min(dt, 0.1);
                TempExt += h * ((Relay ? 0.2 : 0) - 0.02 * (TempExt - ambientExt)) + (rnd.NextDouble() - 0.5) * 0.01;
                TempIn += h * ((Relay ? 0.05 : 0) - 0.02 * (TempIn - ambientIn)) + (rnd.NextDouble() - 0.5) * 0.01;
            }
            if (WorkMode == 3) return; // PCManual: the relay follows SetRel alone
            double t = Sensor == 1 ? TempIn : TempExt;
            double on = WorkMode == 1 ? Knob(PotOnMin, PotOnMax, 0.4) : PcOn;
            double off = WorkMode == 1 ? Knob(PotOffMin, PotOffMax, 0.6) : PcOff;
            if (t <= on) Relay = true;
            else if (t >= off) Relay = false;
        }

        byte[] Answer(byte[] p)
        {
            lock (this)
            {
                Advance();
                string arg = p.Length > 2 ? Encoding.UTF8.GetString(p, 2, p.Length - 2) : "";
                double v = 0;
                if (p[0] >= 0x38 && p[0] <= 0x45 && p[0] != 0x41) v = double.Parse(arg, CultureInfo.InvariantCulture);
                switch (p[0])
                {
                    case 0x31: return Temp(TempIn);
                    case 0x32: return Temp(TempExt);
                    case 0x33: return Temp(Knob(PotOnMin, PotOnMax, 0.4));
                    case 0x34: return Temp(Knob(PotOffMin, PotOffMax, 0.6));
                    case 0x35: return Text(Relay ? "Relay ON" : "Relay OFF");
                    case 0x36: WorkMode = p[1] - 0x30; return new byte[] { (byte)WorkMode };
                    case 0x37: Sensor = p[1] - 0x30; return new byte[] { (byte)Sensor };
                    case 0x38: PcOn = v; return Text(arg);
                    case 0x39: PcOff = v; return Text(arg);
                    case 0x41: Relay = p[1] == 0x31; return Text(Relay ? "Relay ON" : "Relay OFF");
                    case 0x42: PotOnMin = v; return Text(arg);
                    case 0x43: PotOnMax = v; return Text(arg);
                    case 0x44: PotOffMin = v; return Text(arg);
                    case 0x45: PotOffMax = v; return Text(arg);
                    case 0x46: return Temp(PotOnMin);
                    case 0x47: return Temp(PotOnMax);
                    case 0x48: return Temp(PotOffMin);
                    case 0x49: return Temp(PotOffMax);
                    case 0x4D:
                        Id = Encoding.UTF8.GetString(p, 3, p.Length - 3);
                        return new byte[] { 0x4D };
                    case 0x4E: return Text(Id);
                    case 0x4F: return Temp(PcOn);
                    case 0x50: return Temp(PcOff);
                    case 0x53: return Text(Sensor == 1 ? "Internal" : "External");
                    case 0x56: return Text("StandIn 1.0");
                    case 0x57: return Text(WorkMode == 1 ? "Automatic" : WorkMode == 2 ? "PCControl" : "PCManual");
                    default: return null;
                }
            }
        }

        static void Main(string[] args)
        {
            if (args.Length == 0) args = new[] { "/dev/ttyUSB90" };
            var all = new StandInThermostat[args.Length];
            for (int i = 0; i < args.Length; i++) { all[i] = new StandInThermostat(args[i]); all[i].Start(); }
            Console.WriteLine("thermostat stand-in on " + string.Join(", ", args));
            // Runs until SIGTERM or SIGINT, then removes its links.
            UnixSignal.WaitAny(new[] { new UnixSignal(Signum.SIGTERM), new UnixSignal(Signum.SIGINT) });
            foreach (var t in all) t.Stop();
        }
    }
}
