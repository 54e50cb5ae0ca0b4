/*
 * Tests the dome simulator in ArduinoLibrary. Each test builds its own Arduino card, so the tests
 * share no state. Commands are built with Command_ToString and sent with execute. The test then
 * reads the results back from Status_Master, Status_Complex and last_command_Error_Status.
 */
using System.Windows.Forms;
using ArduinoLibrary;
using Xunit;

public class DomeSimulatorTests
{
    [Fact]
    public void MoveDomeMovesTheSimulatedEncoderOverThePolls()
    {
        var card = new Arduino();
        card.arduinodevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.DomeSimulator;
        var error = Arduino.command_error_status.indererminate;
        card.Connect(card.arduinodevice, ref error);
        Assert.True(card.Connected);
        Assert.Equal(Arduino.Boards.master, card.DetectedBoardMode);

        card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.getStatus));
        Assert.Equal(Arduino.command_error_status.no_Error, card.last_command_Error_Status);
        double start = card.Status_Master.Encoder_Value;
        Assert.False(double.IsNaN(start));
        // The first getStatus also fills Status_Complex, where the simulated slave board shows as
        // online.
        Assert.Equal(CheckState.Checked, card.Status_Complex.IS_SLAVE_ONLINE);

        card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.moveDome, "CW", "5"));
        // The assertion below needs the CW move of 5 to be complete within these eight polls;
        // fewer polls could leave the encoder short of start + 5.
        for (int i = 0; i < 8; i++)
            card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.getStatus));
        Assert.Equal(start + 5, card.Status_Master.Encoder_Value);
    }

    [Fact]
    public void MoveDomeReversedWithoutStopStillReachesItsTarget()
    {
        var card = new Arduino();
        card.arduinodevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.DomeSimulator;
        var error = Arduino.command_error_status.indererminate;
        card.Connect(card.arduinodevice, ref error);
        string getStatus = Arduino.Command_ToString(Arduino.Commands.getStatus);
        card.execute(card.arduinodevice, Arduino.Boards.master, getStatus);
        double start = card.Status_Master.Encoder_Value;

        card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.moveDome, "CW", "5"));
        card.execute(card.arduinodevice, Arduino.Boards.master, getStatus);
        card.execute(card.arduinodevice, Arduino.Boards.master, getStatus);
        // The reversal arrives while the CW move is still running. The expected start - 1 shows
        // that CCW 3 counts from where the dome stood at that moment. Counted from start it would
        // give start - 3, and from the CW target start + 2, so the dome stood at start + 2.
        card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.moveDome, "CCW", "3"));
        for (int i = 0; i < 8; i++)
            card.execute(card.arduinodevice, Arduino.Boards.master, getStatus);
        Assert.Equal(start - 1, card.Status_Master.Encoder_Value);
    }

    [Fact]
    public void CommandsFailWhileNotConnected()
    {
        var card = new Arduino();
        card.execute(card.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.getStatus));
        Assert.Equal(Arduino.command_error_status.card_is_not_connected, card.last_command_Error_Status);
    }

}
