/*
 * Checks that the roll-off roof simulator, driven through slave-board commands, reaches its closed
 * limit switch when CLOSE is sent while an OPEN move is still under way.
 */
using System.Windows.Forms;
using ArduinoLibrary;
using Xunit;

public class RollOffRoofSimulatorTests
{
    [Fact]
    public void CloseSentWhileTheShutterOpensReachesClosed()
    {
        var card = new Arduino();
        card.arduinodevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.RollOffRoofSimulator;
        var error = Arduino.command_error_status.indererminate;
        card.Connect(card.arduinodevice, ref error);
        string getStatus = Arduino.Command_ToString(Arduino.Commands.getStatus);

        card.execute(card.arduinodevice, Arduino.Boards.slave, Arduino.Command_ToString(Arduino.Commands.moveShutter, "OPEN"));
        for (int i = 0; i < 3; i++)
            card.execute(card.arduinodevice, Arduino.Boards.slave, getStatus);
        // After three polls the roof has left its closed limit, so the open move is still running
        // when CLOSE arrives.
        Assert.Equal(CheckState.Unchecked, card.Status_Slave.LS_Close);

        card.execute(card.arduinodevice, Arduino.Boards.slave, Arduino.Command_ToString(Arduino.Commands.moveShutter, "CLOSE"));
        for (int i = 0; i < 6; i++)
            card.execute(card.arduinodevice, Arduino.Boards.slave, getStatus);
        Assert.Equal(CheckState.Checked, card.Status_Slave.LS_Close);
    }
}
