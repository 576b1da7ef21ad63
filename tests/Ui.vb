<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Mainform as a user does: Start and Stop from a Timer, modal windows answered from a
' Timer. Each test that inherits FormTest starts with the calibration -0.005 and 0.1 on every
' channel and gets Kalibrierung.ksk put back after it.
Public MustInherit Class FormTest
    Implements IDisposable

    Private ReadOnly storedKsk As String = File.ReadAllText(Mainform.KALFILE)
    ' What the last message box answered by Answer said.
    Protected Said As String

    Public Sub New()
        Store("-0.005|-0.005|-0.005|-0.005", "0.1|0.1|0.1|0.1")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(Mainform.KALFILE, storedKsk)
    End Sub

    Friend Shared Sub Store(ByVal magnitudes As String, ByVal offsets As String)
        File.WriteAllLines(Mainform.KALFILE, {"1.0:KSK - Test", magnitudes, offsets})
    End Sub

    ' Clicks Start, then Stop from a Timer once done() holds, or after 20 s.
    Friend Shared Sub Run(ByVal f As Mainform, ByVal done As Func(Of Boolean))
        Dim started As Date = Now
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  If done() OrElse (Now - started).TotalSeconds > 20 Then
                                      tick.Stop()
                                      f.Button_Connect.PerformClick()
                                  End If
                              End Sub
        tick.Start()
        f.Button_Connect.PerformClick()
        tick.Dispose()
    End Sub

    ' Clicks the button named button in the next dialog or message box that opens, and keeps the
    ' message box's text in Said.
    Protected Sub Answer(ByVal button As String)
        Dim tick As New Timer With {.Interval = 100}
        AddHandler tick.Tick, Sub()
                                  For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      Dim found As Button = Nothing
                                      If Not TypeOf window Is Mainform Then found = FindButton(window, button)
                                      If found IsNot Nothing Then
                                          tick.Dispose()
                                          Dim text As FieldInfo = window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                          If text IsNot Nothing Then Said = text.GetValue(window)
                                          found.PerformClick()
                                          Exit For
                                      End If
                                  Next
                              End Sub
        tick.Start()
    End Sub

    Private Shared Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return child
            Dim found As Button = FindButton(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' Raw byte of channel Ch at sample: high in the first half of each period, 20 in the second,
    ' each channel a quarter period after the one before.
    Friend Shared Function Pulse(ByVal Ch As Integer, ByVal sample As Integer, ByVal periode As Integer, ByVal high As Integer) As Byte
        Return If((sample + periode - Ch * periode \ 4) Mod periode < periode \ 2, high, 20)
    End Function

    ' One .kss line: 201 groups of the marker and channels 2, 1, 0, 3, as decimal codes.
    Friend Shared Function StreamLine(ByVal value As Func(Of Integer, Integer, Byte)) As String
        Dim codes As New List(Of String)
        For S As Integer = 0 To 200
            codes.Add("1")
            For Each Ch As Integer In {2, 1, 0, 3}
                codes.Add(value(Ch, S).ToString())
            Next
        Next
        Return String.Join("|", codes)
    End Function

    Friend Shared Sub WriteStream(ByVal name As String, ByVal ParamArray lines As String())
        File.WriteAllLines(name, {"1.0:KSS - Test", "-0.004|-0.005|-0.006|-0.007", "0.11|0.12|0.13|0.14"}.Concat(lines))
    End Sub

    Friend Shared Sub AssertData(ByVal f As Mainform, ByVal value As Func(Of Integer, Integer, Byte))
        For Ch As Integer = 0 To 3
            For S As Integer = 0 To 199
                Assert.Equal(value(Ch, S), f.DataByte(Ch, S))
            Next
        Next
    End Sub
End Class
