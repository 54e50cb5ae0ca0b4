// Replacement for the "Socket.TCP" ActiveX line socket that 005's Telescope_CdC.vb makes with CreateObject("Socket.TCP"):
// Host ("name:port"), open, getline, sendline, Close, written over System.Net.Sockets.TcpClient.
using System;
using System.IO;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;

namespace Socket
{
    [ComVisible(true), ProgId("Socket.TCP")]
    public class TCP
    {
        TcpClient client;
        StreamReader reader;
        StreamWriter writer;

        /// <summary>"host:port".</summary>
        public string Host { get; set; } = "";

        /// <summary>Read timeout in milliseconds, so a silent server ends getline with an error.</summary>
        const int ReadTimeout = 10000;

        public void open()
        {
            int colon = Host.LastIndexOf(':');
            client = new TcpClient(Host.Substring(0, colon), int.Parse(Host.Substring(colon + 1)));
            client.ReceiveTimeout = ReadTimeout;
            var stream = client.GetStream();
            reader = new StreamReader(stream, Encoding.ASCII);
            writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
        }

        /// <summary>The next line the server sent, without its line end.</summary>
        public string getline()
        {
            string line = reader.ReadLine();
            if (line == null) throw new IOException("Connection closed by " + Host);
            return line;
        }

        public void sendline(string line) => writer.WriteLine(line);

        public void Close()
        {
            client?.Close();
            client = null;
        }
    }
}
