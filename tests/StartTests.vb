''' <summary>
''' Showing Mainform loads the factors from the calibration file, padded with a fifth 0. It lists
''' the .kss files beside the program among the ports and the .ksf files among the frames, and it
''' sets a background image. Empty files are enough for them to be listed.
''' </summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub StartLoadsCalibrationAndListsStreamsAndFrames()
        Store("-0.004|-0.005|-0.006|-0.007", "0.11|0.12|0.13|0.14")
        Dim stream As String = Path.Combine(Application.StartupPath, "StartTest.kss")
        Dim frame As String = Path.Combine(Application.StartupPath, "StartTest.ksf")
        File.WriteAllText(stream, "")
        File.WriteAllText(frame, "")
        Try
            Using f As New Mainform()
                f.Show()
                Assert.Equal({-0.004, -0.005, -0.006, -0.007, 0}, f.HWMag)
                Assert.Equal({0.11, 0.12, 0.13, 0.14, 0}, f.HWOff)
                Assert.Contains("StartTest.kss", f.ComboCOMPorts.Items.Cast(Of String))
                Assert.Contains("StartTest.ksf", f.ComboFiles.Items.Cast(Of String))
                Assert.NotNull(f.BackgroundImage)
            End Using
        Finally
            File.Delete(stream)
            File.Delete(frame)
        End Try
    End Sub
End Class
