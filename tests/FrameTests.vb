''' <summary>
''' Frame files (.ksf) are written beside the program, chosen in the Frame box of Mainform, and
''' checked in what it shows. The checks cover the speed in UPM, the bar range of the axis labels,
''' the 200 samples per channel in DataByte and the colours of the drawn curves. WriteFrame builds
''' each file from a header, a magnitude line, an offset line and one line per sample, taking the
''' values from a function of channel and sample such as Wave. Each test deletes its files in
''' Finally, since they sit in the folder the Frame box lists.
''' </summary>
Public Class FrameTests
    Inherits FormTest

    Private Shared ReadOnly Wave As Func(Of Integer, Integer, Byte) = Function(Ch, S) Pulse(Ch, S, 40, 200)

    ' Writes a .ksf beside the program, where the Frame box lists it.
    Private Shared Function WriteFrame(ByVal name As String, ByVal magnitudes As String, ByVal offsets As String, ByVal value As Func(Of Integer, Integer, Byte)) As String
        Dim lines As New List(Of String) From {"1.0:KSF - Test", magnitudes, offsets}
        For S As Integer = 0 To 199
            ' A sample line lists channels in order 0, 1, 2, 3, not in the 2, 1, 0, 3 order of a
            ' stream group.
            lines.Add(value(0, S) & "|" & value(1, S) & "|" & value(2, S) & "|" & value(3, S))
        Next
        Dim framePath As String = Path.Combine(Application.StartupPath, name)
        File.WriteAllLines(framePath, lines)
        Return framePath
    End Function

    ''' <summary>
    ''' Formats a bar value as the axis labels show it: rounded to two places, with the current
    ''' culture's decimal sign.
    ''' </summary>
    Private Shared Function Label(ByVal bar As Double) As String
        Return Math.Round(bar, 2).ToString("0.00")
    End Function

    <Fact>
    Public Sub ChoosingAFrameShowsItAndSaveWritesItBackUnchanged()
        Dim loaded As String = WriteFrame("LoadTest.ksf", "-0.004|-0.005|-0.006|-0.007", "0.11|0.12|0.13|0.14", Wave)
        Dim saved As String = Path.Combine(Application.StartupPath, "SaveTest.ksf")
        File.Delete(saved)
        Try
            Using f As New Mainform()
                f.Show()
                f.ComboFiles.SelectedItem = "LoadTest.ksf"
                Assert.Equal("1895", Trim(f.UPM.Text))
                ' Unscaled, the axis spans raw 255 at the bottom to raw 0 at the top, using
                ' channel 3's factors: -0.007 × 255 + 0.14 = -1.645 and 0.14.
                Assert.Equal(Label(-0.007 * 255 + 0.14), f.L_MinBar.Text)
                Assert.Equal(Label(0.14), f.L_MaxBar.Text)
                AssertData(f, Wave)
                f.SaveFileDialog1.FileName = saved
                ' Answer's timer has to run before the click, because the save dialog the click
                ' opens is modal.
                Answer("Save")
                f.Button_Save.PerformClick()
            End Using
            Using f As New Mainform()
                f.Show()
                f.ComboFiles.SelectedItem = "SaveTest.ksf"
                ' The factors come back from the saved file with a fifth entry of 0 after the four
                ' channels.
                Assert.Equal({-0.004, -0.005, -0.006, -0.007, 0}, f.AktMag)
                Assert.Equal({0.11, 0.12, 0.13, 0.14, 0}, f.AktOff)
                Assert.Equal("1895", Trim(f.UPM.Text))
                Assert.Equal(Label(-0.007 * 255 + 0.14), f.L_MinBar.Text)
                AssertData(f, Wave)
            End Using
        Finally
            File.Delete(loaded)
            File.Delete(saved)
        End Try
    End Sub

    ' Before any frame the drawn range is empty: the view options and a bad file draw flat lines.
    <Fact>
    Public Sub AFrameFileWithAnotherHeaderSaysSoAndKeepsTheFrameShown()
        Dim good As String = WriteFrame("GoodTest.ksf", "-0.005|-0.005|-0.005|-0.005", "0.1|0.1|0.1|0.1", Wave)
        Dim name As String = Path.Combine(Application.StartupPath, "HeaderTest.ksf")
        File.WriteAllLines(name, {"1.0:KSS - Test"})
        Try
            Using f As New Mainform()
                f.Show()
                f.ChNormY.Checked = True
                f.ChNormX.Checked = True
                ' Answer is armed before the selection because the message box is modal and holds
                ' up the line that opens it.
                Answer("OK")
                f.ComboFiles.SelectedItem = "HeaderTest.ksf"
                Assert.Equal("Unbekanntes Fileformat", Said)
                Assert.Equal(Label(0), f.L_MinBar.Text)
                Assert.Equal(Label(0), f.L_MaxBar.Text)
                f.ChNormY.Checked = False
                f.ChNormX.Checked = False
                f.ComboFiles.SelectedItem = "GoodTest.ksf"
                Assert.Equal(Label(-0.005 * 255 + 0.1), f.L_MinBar.Text)
                AssertData(f, Wave)
                Said = Nothing
                Answer("OK")
                f.ComboFiles.SelectedItem = "HeaderTest.ksf"
                Assert.Equal("Unbekanntes Fileformat", Said)
                AssertData(f, Wave)
            End Using
        Finally
            File.Delete(good)
            File.Delete(name)
        End Try
    End Sub

    <Fact>
    Public Sub APulseOnChannelZeroAloneGivesItsSpeed()
        ' Channels 1 to 3 stay flat at raw 20, so only channel 0's pulse can give the speed.
        Dim name As String = WriteFrame("ChannelTest.ksf", "-0.005|-0.005|-0.005|-0.005", "0.1|0.1|0.1|0.1", Function(Ch, S) If(Ch = 0, Wave(0, S), CByte(20)))
        Try
            Using f As New Mainform()
                f.Show()
                f.ComboFiles.SelectedItem = "ChannelTest.ksf"
                Assert.Equal("1895", Trim(f.UPM.Text))
            End Using
        Finally
            File.Delete(name)
        End Try
    End Sub

    <Fact>
    Public Sub ViewOptionsScaleAlignAndKeepTheHistory()
        Dim name As String = WriteFrame("ViewTest.ksf", "-0.005|-0.005|-0.005|-0.005", "0.1|0.1|0.1|0.1", Wave)
        Try
            Using f As New Mainform()
                f.Show()
                f.ComboFiles.SelectedItem = "ViewTest.ksf"
                Assert.Equal(Label(-0.005 * 255 + 0.1), f.L_MinBar.Text)
                Assert.Equal(Label(0.1), f.L_MaxBar.Text)
                f.ChNormY.Checked = True
                ' ChNormY scales the axis to the raw range the data reaches, 200 to 20: -0.005 ×
                ' 200 + 0.1 = -0.9 and -0.005 × 20 + 0.1 = 0.0.
                Assert.Equal(Label(-0.005 * 200 + 0.1), f.L_MinBar.Text)
                Assert.Equal(Label(-0.005 * 20 + 0.1), f.L_MaxBar.Text)

                ' The four curves differ only in phase: aligned, the last drawn (blue) covers the others.
                Assert.Contains(Color.Red.ToArgb(), Colors(f.Anzeige.Image))
                f.ChNormX.Checked = True
                Assert.DoesNotContain(Color.Red.ToArgb(), Colors(f.Anzeige.Image))
                Assert.Contains(Color.Blue.ToArgb(), Colors(f.Anzeige.Image))

                ' Turning ChNormX off and on again gives two more redraws, after which histzeiger
                ' stands at 6.
                f.ChNormX.Checked = False
                f.ChNormX.Checked = True
                Assert.Equal(6, f.histzeiger)
                ' With the history depth lowered to 3, the next change brings histzeiger back to
                ' 1, and the unscaled range returns.
                f.HDep.Value = 3
                f.ChNormY.Checked = False
                Assert.Equal(1, f.histzeiger)
                Assert.Equal(Label(-0.005 * 255 + 0.1), f.L_MinBar.Text)
            End Using
        Finally
            File.Delete(name)
        End Try
    End Sub

    ''' <summary>
    ''' Collects each distinct ARGB value of the drawn image; copying it into a Bitmap gives
    ''' GetPixel for any Image.
    ''' </summary>
    Private Shared Function Colors(ByVal image As Image) As HashSet(Of Integer)
        Dim picture As New Bitmap(image)
        Dim found As New HashSet(Of Integer)
        For X As Integer = 0 To picture.Width - 1
            For Y As Integer = 0 To picture.Height - 1
                found.Add(picture.GetPixel(X, Y).ToArgb())
            Next
        Next
        Return found
    End Function
End Class
