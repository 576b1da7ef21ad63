''' <summary>
''' The calibration run is driven through Kal_Start, Kal_Weiter and Kal_Abbruch on Mainform. Two
''' stream files stand for the device at 0 bar and at a known vacuum. Zero and Vacuum give each
''' channel a different raw value, so a factor written to the wrong channel would show.
''' </summary>
Public Class KalibrierungTests
    Inherits FormTest

    Private Shared ReadOnly Zero As Func(Of Integer, Integer, Byte) = Function(Ch, S) CByte(20 + 2 * Ch)
    Private Shared ReadOnly Vacuum As Func(Of Integer, Integer, Byte) = Function(Ch, S) CByte(200 - 3 * Ch)

    ''' <summary>
    ''' Val reads only a dot as the decimal sign, so a comma written by the current culture is
    ''' turned into a dot first.
    ''' </summary>
    Private Shared Function Factors(ByVal line As String) As Double()
        Return line.Replace(",", ".").Split("|"c).Select(Function(value) Val(value)).ToArray()
    End Function

    <Fact>
    Public Sub CalibrationWithTwoStreamsWritesTheTwoPointFactors()
        Store("-0.004|-0.005|-0.006|-0.007", "0.11|0.12|0.13|0.14")
        Dim zeroStream As String = Path.GetFullPath("KalibZero.kss")
        Dim vacuumStream As String = Path.GetFullPath("KalibVacuum.kss")
        WriteStream(zeroStream, StreamLine(Zero))
        WriteStream(vacuumStream, StreamLine(Vacuum))
        Using f As New Mainform()
            f.Show()
            f.Kal_Start.PerformClick()
            Dim window As Kalibrierung = Global.Project1.My.MyProject.Forms.Kalibrierung
            Assert.True(window.Visible)
            f.Kal_Weiter.PerformClick()
            ' The first Weiter puts channel 2's stored factors on all four channels.
            Assert.Equal({-0.006, -0.006, -0.006, -0.006, 0}, f.HWMag)
            f.ComboCOMPorts.Text = zeroStream
            ' Channel 3 reading Zero's 26 shows that a frame of the zero stream has arrived; 191
            ' plays the same role for the vacuum stream.
            Run(f, Function() f.DataByte(3, 0) = 26)
            f.Kal_Weiter.PerformClick()
            Assert.True(window.T_Kalibwert.Visible)
            f.ComboCOMPorts.Text = vacuumStream
            Run(f, Function() f.DataByte(3, 0) = 191)
            window.T_Kalibwert.Text = "-0,9"
            f.Kal_Weiter.PerformClick()

            Dim lines As String() = File.ReadAllLines(Mainform.KALFILE)
            Assert.Equal("1.0:KSK - Synchrontester-HW-Kalibrierung", lines(0))
            For Ch As Integer = 0 To 3
                ' Two-point fit: for channel 0, -0.9 / (200 - 20) = -0.005, and the offset is
                ' 0.005 × 20 = 0.1.
                Dim magnitude As Double = -0.9 / (Vacuum(Ch, 0) - Zero(Ch, 0))
                Assert.Equal(magnitude, Factors(lines(1))(Ch), 12)
                Assert.Equal(-magnitude * Zero(Ch, 0), Factors(lines(2))(Ch), 12)
            Next
            Assert.False(window.Visible)
            Assert.False(f.Kal_Weiter.Visible)
            Assert.True(f.Kal_Start.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AbbruchReloadsTheStoredFactors()
        Store("-0.004|-0.005|-0.006|-0.007", "0.11|0.12|0.13|0.14")
        Using f As New Mainform()
            f.Show()
            f.Kal_Start.PerformClick()
            f.Kal_Weiter.PerformClick()
            ' 0.13 is channel 2's stored offset, which Weiter spread over all four channels.
            Assert.Equal({0.13, 0.13, 0.13, 0.13, 0}, f.HWOff)
            f.Kal_Abbruch.PerformClick()
            Assert.Equal({-0.004, -0.005, -0.006, -0.007, 0}, f.HWMag)
            Assert.Equal({0.11, 0.12, 0.13, 0.14, 0}, f.HWOff)
            Assert.False(Global.Project1.My.MyProject.Forms.Kalibrierung.Visible)
            Assert.True(f.Kal_Start.Enabled)
        End Using
    End Sub
End Class
