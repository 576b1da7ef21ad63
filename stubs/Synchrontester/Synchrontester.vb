' Stand-in for the Synchrontester device: writes the device's byte stream to standard output
' without end, for socat to put on a port: groups of 5 bytes, the marker 1 and then the raw bytes
' of channels 2, 1, 0 and 3, one group per SAMPLERATE, sent in blocks of a frame.
' Each channel carries a vacuum pulse whose period in samples is the first argument (default 50),
' each channel a quarter period after the one before.
Module Synchrontester
    Const SAMPLERATE As Double = 0.001583
    Const GROUPS As Integer = 201 ' 1005 bytes, one frame

    Sub Main(ByVal args As String())
        Dim periode As Integer = If(args.Length > 0, CInt(args(0)), 50)
        Dim output As IO.Stream = Console.OpenStandardOutput()
        Dim block(GROUPS * 5 - 1) As Byte
        Dim sample As Long = 0
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            For G As Integer = 0 To GROUPS - 1
                block(G * 5) = 1
                block(G * 5 + 1) = Pulse(2, sample, periode)
                block(G * 5 + 2) = Pulse(1, sample, periode)
                block(G * 5 + 3) = Pulse(0, sample, periode)
                block(G * 5 + 4) = Pulse(3, sample, periode)
                sample = sample + 1
            Next
            output.Write(block, 0, block.Length)
            output.Flush()
            Dim due As Double = sample * SAMPLERATE * 1000 - clock.ElapsedMilliseconds
            If due > 0 Then Threading.Thread.Sleep(CInt(due))
        Loop
    End Sub

    ' Raw 200 (-0.9 bar with the shipped calibration) in the first half of each period, raw 20
    ' (0 bar) in the second; never 1, the marker.
    Function Pulse(ByVal Ch As Integer, ByVal sample As Long, ByVal periode As Integer) As Byte
        If (sample + periode - Ch * periode \ 4) Mod periode < periode \ 2 Then
            Return 200
        End If
        Return 20
    End Function
End Module
