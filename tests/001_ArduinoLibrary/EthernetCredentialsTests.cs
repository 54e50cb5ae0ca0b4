/*
 * Runs two local HTTP listeners that act as Ethernet cards, each asking for Basic credentials. The
 * test connects to the first card, then changes arduinodevice.ip and password without
 * reconnecting. It checks that execute then reaches the second card with the second password. The
 * listeners live only inside the test's using blocks.
 */
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using ArduinoLibrary;
using Xunit;

public class EthernetCredentialsTests
{
    // A card on 127.0.0.1 that asks for Basic credentials and echoes each "?command" with "|OK|".
    static HttpListener StartCard(string password, out string ip)
    {
        // Port 0 lets the OS pick a free port. The TcpListener is stopped again so that the
        // HttpListener below can bind the same address.
        var free = new TcpListener(IPAddress.Loopback, 0);
        free.Start();
        ip = "127.0.0.1:" + ((IPEndPoint)free.LocalEndpoint).Port;
        free.Stop();
        var listener = new HttpListener { AuthenticationSchemes = AuthenticationSchemes.Basic };
        listener.Prefixes.Add("http://" + ip + "/");
        listener.Start();
        new Thread(() =>
        {
            while (true)
            {
                HttpListenerContext context;
                // GetContext throws once the listener is disposed at the end of the test's using
                // block, and that ends this thread.
                try { context = listener.GetContext(); } catch { return; }
                var user = (HttpListenerBasicIdentity)context.User.Identity;
                string command = context.Request.Url.Query.TrimStart('?');
                // getMode gets a MASTER reply. Every other command gets its own name and |OK|1;
                // for example, getFirmwareVersion gives getFirmwareVersion|OK|1.
                string reply = command == "getMode" ? "getMode|OK|MASTER" : command + "|OK|1";
                // A wrong user or password gives 403 with an empty body. So the reply check in the
                // test fails if a command still goes out with the first card's password.
                if (user.Name != "mivevia" || user.Password != password) { context.Response.StatusCode = 403; reply = ""; }
                byte[] body = Encoding.ASCII.GetBytes(reply);
                context.Response.OutputStream.Write(body, 0, body.Length);
                context.Response.Close();
            }
        }) { IsBackground = true }.Start();
        return listener;
    }

    [Fact]
    public void CommandsReachASecondCardAtAnotherAddressAndPassword()
    {
        string firstIp, secondIp;
        using (var first = StartCard("first", out firstIp))
        using (var second = StartCard("second", out secondIp))
        {
            var card = new Arduino();
            card.arduinodevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.Ethernet;
            card.arduinodevice.ip = firstIp;
            card.arduinodevice.password = "first";
            var error = Arduino.command_error_status.indererminate;
            card.Connect(card.arduinodevice, ref error);
            Assert.Equal(Arduino.command_error_status.no_Error, error);

            // There is no new Connect here: the assertions need execute to pick up the changed ip
            // and password.
            card.arduinodevice.ip = secondIp;
            card.arduinodevice.password = "second";
            string reply = card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion));
            Assert.Equal(Arduino.command_error_status.no_Error, card.last_command_Error_Status);
            Assert.Contains("getFirmwareVersion|OK|", reply);
        }
    }
}
