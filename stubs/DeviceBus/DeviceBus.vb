' Stands in for a serial line (RS-485 / RS-232) and the relays on it. The line is a TCP port on
' this machine, COMM_TCP_BASE (47100 when unset) plus the port number, as the program's MSComm
' stand-in opens it. Each relay answers the program's exchanges (receive, send and log) as the
' relay does, from a settings file as the program saves it.
'
'   mono DeviceBus.exe [-port N] [-badchecksum] node file.dgt loglength [node file.dgt loglength ...]
'
' node: the relay's node (it answers to the address byte node + 1); file.dgt: model, version and
' RAM values; loglength: the length of its log block. -badchecksum spoils every checksum sent.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module DeviceBus

    Const ECO As Byte = 170
    Const OK As Byte = 90
    Const KO As Byte = 165
    Const CINI As Byte = 85
    Const CDOS As Byte = 68
    Const CTRE As Byte = 66
    Const CCMA As Byte = 51
    Const CCMB As Byte = 102
    Const CCMC As Byte = 119

    Class Rele
        Public Node As Integer
        Public Model As String
        Public Versio As String
        ' The RAM values, the checksum and its complement last.
        Public RAM() As Byte
        Public LongLog As Integer
        Public Lectures As Integer
    End Class

    Private Reles As New List(Of Rele)
    Private ChecksumErroni As Boolean
    Private Linia As New Object

    Sub Main(ByVal args() As String)
        Dim port As Integer = 1
        Dim base As Integer = 47100
        Dim i As Integer = 0

        If Environment.GetEnvironmentVariable("COMM_TCP_BASE") <> "" Then
            base = CInt(Environment.GetEnvironmentVariable("COMM_TCP_BASE"))
        End If
        Do While i < args.Length AndAlso args(i).StartsWith("-")
            Select Case args(i)
                Case "-port"
                    i += 1
                    port = CInt(args(i))
                Case "-badchecksum"
                    ChecksumErroni = True
            End Select
            i += 1
        Loop
        Do While i + 2 < args.Length
            Reles.Add(CarregaRele(CInt(args(i)), args(i + 1), CInt(args(i + 2))))
            i += 3
        Loop

        Dim escolta As New TcpListener(IPAddress.Loopback, base + port)
        escolta.Start()
        For Each r As Rele In Reles
            Console.WriteLine("node " & r.Node & ": " & r.Model & " " & r.Versio & ", RAM " & r.RAM.Length & ", log " & r.LongLog)
        Next
        Console.WriteLine("port " & port & " listening on TCP " & (base + port))

        Do
            Dim fil As New Threading.Thread(AddressOf Aten)
            fil.IsBackground = True
            fil.Start(escolta.AcceptTcpClient())
        Loop
    End Sub

    ' Line 1 the model, line 2 the version, then one RAM value a line.
    Function CarregaRele(ByVal node As Integer, ByVal fitxer As String, ByVal longLog As Integer) As Rele
        Dim linies() As String = File.ReadAllLines(fitxer)
        Dim r As New Rele
        Dim j As Integer
        r.Node = node
        r.Model = linies(0).Trim
        r.Versio = linies(1).Trim
        r.LongLog = longLog
        ReDim r.RAM(linies.Length - 3)
        For j = 2 To linies.Length - 1
            If linies(j).Trim <> "" Then r.RAM(j - 2) = CByte(linies(j).Trim)
        Next
        Return r
    End Function

    ' One connection is one opening of the port; the relays keep their RAM across openings.
    Sub Aten(ByVal o As Object)
        Dim client As TcpClient = CType(o, TcpClient)
        Dim s As NetworkStream
        Dim r As Rele = Nothing
        Dim pas As Integer = 0
        Dim ordre As Byte
        Dim rebut As New List(Of Byte)
        Dim b As Integer
        Dim fora As Boolean

        client.NoDelay = True
        s = client.GetStream()
        Try
            b = s.ReadByte()
            Do While b >= 0
                SyncLock Linia
                    fora = False
                    Select Case pas
                        Case 0
                            fora = True
                        Case 1
                            If b = CINI Then
                                Escriu(s, ECO)
                                pas = 2
                            Else
                                fora = True
                            End If
                        Case 2
                            If b = CDOS Then
                                Escriu(s, ECO)
                                pas = 3
                            Else
                                fora = True
                            End If
                        Case 3
                            If b = CTRE Then
                                Escriu(s, ECO)
                                pas = 4
                            Else
                                fora = True
                            End If
                        Case 4
                            If b = CCMA Or b = CCMB Or b = CCMC Then
                                ordre = CByte(b)
                                Escriu(s, OK)
                                Escriu(s, Referencia(r))
                                pas = 5
                            Else
                                fora = True
                            End If
                        Case 5
                            ' The program's OK after the reference.
                            If b = OK Then
                                pas = 0
                                Select Case ordre
                                    Case CCMA
                                        Escriu(s, BlocRAM(r))
                                        Console.WriteLine("node " & r.Node & ": RAM sent")
                                    Case CCMB
                                        rebut.Clear()
                                        pas = 6
                                    Case CCMC
                                        Escriu(s, BlocLog(r))
                                End Select
                            Else
                                fora = True
                            End If
                        Case 6
                            rebut.Add(CByte(b))
                            If rebut.Count = r.RAM.Length Then
                                If ChecksumCorrecte(rebut) Then
                                    r.RAM = rebut.ToArray()
                                    Escriu(s, OK)
                                    Console.WriteLine("node " & r.Node & ": RAM received")
                                Else
                                    Escriu(s, KO)
                                    Console.WriteLine("node " & r.Node & ": RAM refused, bad checksum")
                                End If
                                pas = 0
                            End If
                    End Select

                    ' Out of sequence: only an address byte starts an exchange.
                    If fora Then
                        pas = 0
                        r = Reles.Find(Function(x) x.Node + 1 = b)
                        If r IsNot Nothing Then
                            Escriu(s, ECO)
                            pas = 1
                        End If
                    End If
                End SyncLock
                b = s.ReadByte()
            Loop
        Catch ex As IOException
        End Try
        client.Close()
    End Sub

    Sub Escriu(ByVal s As NetworkStream, ByVal ParamArray bytes() As Byte)
        s.Write(bytes, 0, bytes.Length)
    End Sub

    ' Model in characters 0 to 11, version in 13 to 25, space padded.
    Function Referencia(ByVal r As Rele) As Byte()
        Dim ref As String = r.Model.PadRight(12).Substring(0, 12) & " " & r.Versio.PadRight(13).Substring(0, 13)
        Return Text.Encoding.ASCII.GetBytes(ref)
    End Function

    Function Suma(ByVal bytes As IList(Of Byte), ByVal n As Integer) As Integer
        Dim sum As Integer = 0
        Dim j As Integer
        For j = 0 To n - 1
            sum += bytes(j)
        Next
        If ChecksumErroni Then sum += 1
        Return sum And &HFF
    End Function

    Function ChecksumCorrecte(ByVal bytes As List(Of Byte)) As Boolean
        Dim n As Integer = bytes.Count
        Dim sum As Integer = 0
        Dim j As Integer
        For j = 0 To n - 3
            sum += bytes(j)
        Next
        sum = sum And &HFF
        Return bytes(n - 2) = sum And bytes(n - 1) = (Not sum And &HFF)
    End Function

    ' The RAM values, then the low byte of their sum and its complement.
    Function BlocRAM(ByVal r As Rele) As Byte()
        Dim bloc() As Byte = CType(r.RAM.Clone(), Byte())
        Dim n As Integer = bloc.Length
        Dim sum As Integer = Suma(bloc, n - 2)
        bloc(n - 2) = CByte(sum)
        bloc(n - 1) = CByte(Not sum And &HFF)
        Return bloc
    End Function

    ' The readings as they stand at this poll: two-byte values (low byte first, 16384 the full
    ' scale) drifting from poll to poll, then the status byte whose bits 8, 16 and 32 are the
    ' relays, then the low byte of the sum of the others.
    Function BlocLog(ByVal r As Rele) As Byte()
        Dim n As Integer = r.LongLog
        Dim bloc(n - 1) As Byte
        Dim j, valor As Integer
        r.Lectures += 1
        For j = 0 To n - 3
            valor = CInt(16384 * (0.5 + 0.1 * Math.Sin(r.Lectures * 0.2 + (j \ 2) * 1.3)))
            If j Mod 2 = 0 Then
                bloc(j) = CByte(valor And &HFF)
            Else
                bloc(j) = CByte(valor >> 8)
            End If
        Next
        If n >= 2 Then bloc(n - 2) = CByte(((r.Lectures \ 3) Mod 8) << 3)
        bloc(n - 1) = CByte(Suma(bloc, n - 1))
        Return bloc
    End Function

End Module
