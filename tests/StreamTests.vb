''' <summary>
''' Stream files (.kss) entered in the port box are replayed frame by frame when Start is clicked,
''' and Protokollieren records the received frames into a new stream. WriteStream gives each file
''' the factors -0.004 to -0.007 and 0.11 to 0.14. These differ from the calibration's -0.005 and
''' 0.1, so the tests can tell which factors are in use.
''' </summary>
Public Class StreamTests
    Inherits FormTest

    Private Shared ReadOnly Slow As Func(Of Integer, Integer, Byte) = Function(Ch, S) Pulse(Ch, S, 40, 200)
    ''' <summary>
    ''' Period 25 with high raw 150: 120 / (25 × 0.001583 s) matches the 3032 shown for this frame.
    ''' </summary>
    Private Shared ReadOnly Fast As Func(Of Integer, Integer, Byte) = Function(Ch, S) Pulse(Ch, S, 25, 150)

    <Fact>
    Public Sub ReplayPlaysTheFramesOfAStreamFileWithItsFactors()
        Dim name As String = Path.GetFullPath("ReplayTest.kss")
        WriteStream(name, StreamLine(Slow), StreamLine(Fast))
        Using f As New Mainform()
            f.Show()
            f.ComboCOMPorts.Text = name
            Dim seen As New List(Of String)
            Run(f, Function()
                       If seen.LastOrDefault() <> f.UPM.Text Then seen.Add(f.UPM.Text)
                       Return Trim(f.UPM.Text) = "3032"
                   End Function)
            ' Each frame in turn shows its speed, after the 0000 that stands before any frame.
            Assert.Equal({"0000", " 1895", " 3032"}, seen)
            Assert.Equal({-0.004, -0.005, -0.006, -0.007, 0}, f.AktMag)
            Assert.Equal({0.11, 0.12, 0.13, 0.14, 0}, f.AktOff)
            AssertData(f, Fast)
        End Using
    End Sub

    <Fact>
    Public Sub ReplayOfAFileWithAnotherHeaderSaysSoAndPlaysNothing()
        Dim name As String = Path.GetFullPath("ReplayTest.ksf")
        File.WriteAllLines(name, {"1.0:KSF - Test", StreamLine(Slow)})
        Using f As New Mainform()
            f.Show()
            f.ComboCOMPorts.Text = name
            ' Armed before Run because the message box is modal.
            Answer("OK")
            Run(f, Function() Said IsNot Nothing)
            Assert.Equal("Unbekanntes Fileformat", Said)
            Assert.Equal("0000", f.UPM.Text)
            Assert.Empty(f.fstream)
        End Using
    End Sub

    <Fact>
    Public Sub ReplayOfAStreamWithoutFramesRunsUntilStopAndShowsNothing()
        Dim name As String = Path.GetFullPath("EmptyTest.kss")
        WriteStream(name)
        Using f As New Mainform()
            f.Show()
            f.ComboCOMPorts.Text = name
            Dim started As Date = Now
            ' Without frames, the replay goes on until Run clicks Stop after 1.2 s.
            Run(f, Function() (Now - started).TotalSeconds > 1.2)
            Assert.Equal("Start", f.Button_Connect.Text)
            Assert.Equal("0000", f.UPM.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProtokollierenRecordsTheReceivedFramesAsAStreamThatPlaysBack()
        Dim source As String = Path.GetFullPath("RecordSource.kss")
        Dim recorded As String = Path.GetFullPath("Recorded.kss")
        WriteStream(source, StreamLine(Slow), StreamLine(Fast))
        File.Delete(recorded)
        Using f As New Mainform()
            f.Show()
            f.ChProtokol.Checked = True
            f.ComboCOMPorts.Text = source
            ' The save dialog for the record is answered with this name.
            f.SaveFileDialog1.FileName = recorded
            Answer("Save")
            Run(f, Function() Trim(f.UPM.Text) = "3032")
        End Using
        ' The record keeps the source's factors and both frames as unchanged lines, under its own
        ' header.
        Assert.Equal({"1.0:KSS - Synchrontester-Stream", "-0.004|-0.005|-0.006|-0.007", "0.11|0.12|0.13|0.14", StreamLine(Slow), StreamLine(Fast)}, File.ReadAllLines(recorded))
        Using f As New Mainform()
            f.Show()
            f.ComboCOMPorts.Text = recorded
            Run(f, Function() Trim(f.UPM.Text) = "3032")
            AssertData(f, Fast)
        End Using
    End Sub
End Class
