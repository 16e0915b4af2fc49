' Stands in for the MSComm serial communications control (AxMSCommLib.AxMSComm) and the
' MSCommLib constants it uses. Port N is a TCP connection to this machine at a base port plus N;
' the base port is read from the COMM_TCP_BASE environment variable (47100 when unset). A port
' with nothing listening is missing, unless it was found before: then its line is silent.

Namespace MSCommLib

    Public Enum InputModeConstants
        comInputModeText = 0
    End Enum

    Public Enum OnCommConstants
        comEvReceive = 2
    End Enum

    Public Enum CommEventConstants
        comEventRxParity = 1009
    End Enum

End Namespace

Namespace AxMSCommLib

    Public Class AxMSComm
        Inherits Control

        Public Event OnComm As EventHandler

        Private client As System.Net.Sockets.TcpClient
        Private stream As System.Net.Sockets.NetworkStream
        Private buffer As New System.Collections.Generic.Queue(Of Byte)
        Private obert As Boolean
        Private trobats As New System.Collections.Generic.List(Of Integer)
        Private WithEvents rebuda As New Timer

        Public CommPort As Short
        Public Settings As String
        Public InputLen As Short
        Public RThreshold As Short
        Public InputMode As MSCommLib.InputModeConstants
        Public ParityReplace As String
        Public CommEvent As Short

        Public Property PortOpen() As Boolean
            Get
                Return obert
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    If obert Then Throw New InvalidOperationException("Port already open")
                    Dim base As Integer = 47100
                    If Environment.GetEnvironmentVariable("COMM_TCP_BASE") <> "" Then
                        base = CInt(Environment.GetEnvironmentVariable("COMM_TCP_BASE"))
                    End If
                    Dim port As Integer = base + CommPort
                    Dim c As New System.Net.Sockets.TcpClient
                    c.NoDelay = True
                    Try
                        c.Connect(System.Net.IPAddress.Loopback, port)
                        client = c
                        stream = c.GetStream()
                        If Not trobats.Contains(port) Then trobats.Add(port)
                    Catch ex As System.Net.Sockets.SocketException
                        ' Nothing listens there: a missing port throws, a port found before
                        ' opens as a line where nothing answers.
                        If Not trobats.Contains(port) Then Throw
                    End Try
                    obert = True
                    buffer.Clear()
                    rebuda.Interval = 1
                    rebuda.Start()
                ElseIf obert Then
                    rebuda.Stop()
                    If client IsNot Nothing Then client.Close()
                    client = Nothing
                    stream = Nothing
                    obert = False
                    buffer.Clear()
                End If
            End Set
        End Property

        ' Each character goes out as one byte.
        Public WriteOnly Property Output() As Object
            Set(ByVal value As Object)
                Dim s As String = CStr(value)
                Dim bytes(s.Length - 1) As Byte
                Dim i As Integer
                For i = 0 To s.Length - 1
                    bytes(i) = CByte(Asc(s.Chars(i)))
                Next
                If stream IsNot Nothing Then stream.Write(bytes, 0, bytes.Length)
            End Set
        End Property

        ' Hands out InputLen characters (all of them when InputLen is 0).
        Public ReadOnly Property Input() As Object
            Get
                Dim s As String = ""
                Do While buffer.Count > 0 And (InputLen = 0 Or s.Length < InputLen)
                    s = s & Chr(buffer.Dequeue())
                Loop
                Return s
            End Get
        End Property

        Public ReadOnly Property InBufferCount() As Short
            Get
                Return CShort(buffer.Count)
            End Get
        End Property

        ' Runs on the window's thread: takes what the line brought and raises OnComm while bytes wait.
        Private Sub rebuda_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles rebuda.Tick
            Dim bytes(1023) As Byte
            Dim n, i, pendents As Integer
            Do While client IsNot Nothing AndAlso client.Available > 0
                n = stream.Read(bytes, 0, bytes.Length)
                For i = 0 To n - 1
                    buffer.Enqueue(bytes(i))
                Next
            Loop
            Do While buffer.Count > 0
                pendents = buffer.Count
                CommEvent = MSCommLib.OnCommConstants.comEvReceive
                RaiseEvent OnComm(Me, EventArgs.Empty)
                If buffer.Count = pendents Then Exit Do
            Loop
        End Sub

    End Class

End Namespace
