''' <summary>
''' The serial link to the radio: one command line out, one reply line back, both ending in CR.
''' </summary>
Public Module sio

    Public COMM As String
    Public BAUD_RATE As Integer = 115200

    Private port As SerialPort

    ''' <summary>
    ''' Opens the port when it is closed, sends cmd and CR, and returns the reply line without its
    ''' CR; "" when no whole reply came within timeoutMs or the port cannot be opened.
    ''' </summary>
    Public Function SioSendData(ByVal cmd As String, ByVal timeoutMs As Integer) As String
        Dim reply As New System.Text.StringBuilder
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim c As Integer

        Try
            If port Is Nothing OrElse Not port.IsOpen Then
                port = New SerialPort(COMM, BAUD_RATE, Parity.None, 8, StopBits.One)
                port.Open()
            End If
            port.DiscardInBuffer()
            port.Write(cmd & vbCr)
            Do
                port.ReadTimeout = CInt(Math.Max(1, timeoutMs - watch.ElapsedMilliseconds))
                c = port.ReadByte()
                If c = 13 Then Return reply.ToString()
                reply.Append(ChrW(c))
            Loop While watch.ElapsedMilliseconds < timeoutMs
        Catch ex As Exception
            '時間切れ、ポートなし
        End Try
        Return ""
    End Function

    Public Sub SioClose()
        If port IsNot Nothing AndAlso port.IsOpen Then port.Close()
    End Sub

End Module
