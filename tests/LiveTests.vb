Public Class LiveTests
    Inherits FormTest

    <Fact>
    Public Sub LiveStreamFromTheDeviceOnCom1IsDrawn()
        File.Delete("COM1")
        Dim device As Process = Process.Start(New ProcessStartInfo("socat", "-u EXEC:""mono Synchrontester.exe 50"" PTY,link=COM1,raw,echo=0") With {.UseShellExecute = False})
        Try
            ' Waits up to 10 s for socat to create the link.
            For wait As Integer = 1 To 100
                If File.Exists("COM1") Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Using f As New Mainform()
                f.Show()
                f.ComboCOMPorts.Text = "COM1"
                For Each again As Integer In {1, 2}
                    f.UPM.Text = ""
                    Run(f, Function() f.UPM.Text <> "")
                    Assert.Equal("Start", f.Button_Connect.Text)
                    ' 1516 matches 120 / (50 × 0.001583 s).
                    Assert.Equal("1516", Trim(f.UPM.Text))
                    f.ChNormY.Checked = True
                    Assert.Equal((0.0).ToString("0.00"), f.L_MaxBar.Text)
                    Assert.Equal((-0.9).ToString("0.00"), f.L_MinBar.Text)
                    ' A frame can start at any phase of the pulse, so the first rise on channel 0
                    ' fixes the shift of the expected wave.
                    Dim rise As Integer = 1
                    While Not (f.DataByte(0, rise - 1) = 20 And f.DataByte(0, rise) = 200)
                        rise += 1
                    End While
                    AssertData(f, Function(Ch, S) Pulse(Ch, S + 50 - rise, 50, 200))
                Next
            End Using
        Finally
            device.Kill()
            File.Delete("COM1")
        End Try
    End Sub
End Class
