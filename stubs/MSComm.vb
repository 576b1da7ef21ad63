' Stand-in for Microsoft's MSComm ActiveX serial control (MSCommLib.MSComm), which can't be had here.
' It reads the port "COM" & CommPort, a path in the working directory (such as a pseudo-terminal
' linked there by socat), as a plain byte stream and raises OnComm on the UI thread.
Namespace MSCommLib

    Public Enum CommEventConstants
        comEvReceive = 2
    End Enum

    Public Class MSComm
        Public Event OnComm()

        Public Property CommPort As Short
        ' Not used: a pseudo-terminal has no baud rate.
        Public Property Settings As String
        Public Property RThreshold As Short
        Public Property InputLen As Short
        Public Property CommEvent As Short

        Private port As IO.FileStream
        Private ReadOnly received As New List(Of Byte)
        Private WithEvents poll As Timer

        Public Property PortOpen As Boolean
            Get
                Return port IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    received.Clear()
                    port = New IO.FileStream("COM" & CommPort, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
                    Dim reader As New Threading.Thread(AddressOf Receive)
                    reader.IsBackground = True
                    reader.Start(port)
                    poll = New Timer With {.Interval = 10, .Enabled = True}
                ElseIf port IsNot Nothing Then
                    poll.Dispose()
                    SyncLock received
                        port.Dispose()
                        port = Nothing
                    End SyncLock
                End If
            End Set
        End Property

        ' Takes the next InputLen bytes, each as the character of its code.
        Public ReadOnly Property Input As String
            Get
                SyncLock received
                    Dim count As Integer = Math.Min(CInt(InputLen), received.Count)
                    Dim text As New Text.StringBuilder(count)
                    For I As Integer = 0 To count - 1
                        text.Append(Chr(received(I)))
                    Next
                    received.RemoveRange(0, count)
                    Return text.ToString()
                End SyncLock
            End Get
        End Property

        Private Sub Receive(ByVal stream As Object)
            Dim source As IO.FileStream = stream
            Dim chunk(4095) As Byte
            Try
                Do
                    Dim count As Integer = source.Read(chunk, 0, chunk.Length)
                    SyncLock received
                        If count = 0 Or source IsNot port Then Exit Do
                        For I As Integer = 0 To count - 1
                            received.Add(chunk(I))
                        Next
                    End SyncLock
                Loop
            Catch ex As Exception ' the port was closed
            End Try
        End Sub

        Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles poll.Tick
            SyncLock received
                If received.Count < RThreshold Then Return
            End SyncLock
            CommEvent = CommEventConstants.comEvReceive
            RaiseEvent OnComm()
        End Sub
    End Class

End Namespace
