/*
 * Exercises update_act's entry point by loading Program.Main through reflection and checking its
 * exit code, console text and the portcom.txt it leaves behind. Each test goes through Run, which
 * swaps the working directory and Console.Out and restores both in a finally block.
 */
using System;
using System.IO;
using Xunit;

public class UpdateActTests
{
    // Runs update_act's Main in a fresh working directory; returns exit code, console text and portcom.txt.
    static (int code, string output, string port) Run(params string[] args)
    {
        // A new GUID-named temp directory per call keeps a portcom.txt from another test from
        // being read here.
        var dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
        var oldDir = Environment.CurrentDirectory; var oldOut = Console.Out; var sw = new StringWriter();
        try
        {
            Environment.CurrentDirectory = dir; Console.SetOut(sw);
            var main = System.Reflection.Assembly.Load("update_act").GetType("update_act.Program").GetMethod("Main");
            // Args are wrapped in object[] so Invoke passes them as Main's single string[]
            // parameter rather than spreading them.
            int code = (int)main.Invoke(null, new object[] { args });
            var f = Path.Combine(dir, "portcom.txt");
            // A null port means no file was written, which the no-card test asserts.
            return (code, sw.ToString(), File.Exists(f) ? File.ReadAllText(f) : null);
        }
        finally { Console.SetOut(oldOut); Environment.CurrentDirectory = oldDir; }
    }

    [Fact]
    public void NoArgumentEntersUpdateModeAndWritesPort()
    {
        var r = Run();
        Assert.Equal(0, r.code);
        Assert.Contains("Update mode activeted", r.output);
        Assert.Equal("COM3", r.port);
    }

    [Theory]
    [InlineData("serial")]
    [InlineData("rf")]
    public void RotaryEntersRotaryUpdateMode(string link)
    {
        var r = Run("rotary", link);
        Assert.Equal(0, r.code);
        Assert.Contains("Rotary update mode activeted", r.output);
        Assert.Equal("COM3", r.port);
    }

    [Fact]
    public void NoCardGivesErrorAndExitCode1()
    {
        // Environment variables are process-wide, so the finally clears this one to keep it from
        // reaching the other tests.
        Environment.SetEnvironmentVariable("FTD2XX_NO_CARD", "1");
        try
        {
            var r = Run();
            Assert.Equal(1, r.code);
            Assert.Contains("Error: Can't find connected DCM devices", r.output);
            Assert.Null(r.port);
        }
        finally { Environment.SetEnvironmentVariable("FTD2XX_NO_CARD", null); }
    }
}
