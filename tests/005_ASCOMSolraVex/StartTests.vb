Imports System.Threading

<Collection("005")>
Public Class StartTests

    ' The start as Sub Main makes it, on default settings (Dome card on the DomeSimulator): the
    ' command line "Dome_GoToAzPosition 2" moves the simulated dome to 2 degrees.
    <Fact>
    Public Sub CommandLineGoToMovesTheSimulatedDome()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "start-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_FILE", IO.Path.Combine(dir, "Profile.xml"))
        Dim az As Double = -1
        Dim failure As Exception = Nothing
        Dim t As New Thread(
            Sub()
                Try
                    ' Other tests of this process changed the settings: back to the defaults.
                    GetType(Global.ASCOM.SolraVex.Dome).Assembly.GetType("ASCOM.SolraVex.Dome_TopLevel_Command").GetMethod("RestoreMyDefaultsSettings").Invoke(Nothing, Nothing)
                    Dim driver As New Global.ASCOM.SolraVex.Dome()
                    Dim window As Form = driver.Form
                    driver.ProcessParameters({"Dome_GoToAzPosition", "2"})
                    Dim until As Date = Now.AddSeconds(90), still As Date = Now, last As Double = -1
                    Do
                        Application.DoEvents()
                        Thread.Sleep(50)
                        az = driver.Azimuth
                        If az <> last Then last = az : still = Now
                    Loop Until (az > 0.5 And Now > still.AddSeconds(3)) Or Now > until
                    driver.Dispose()
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        Assert.Null(failure)
        ' A longer move stops short by the motor inertia the card leaves for coasting (about a degree).
        Assert.InRange(az, 0.8, 2.2)
    End Sub

End Class
