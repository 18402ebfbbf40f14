' Stand-in for Microsoft SQL Server used to run MiviRel on this machine.
' Usage: SqlServer <port> <data folder> <sa password> <db scripts folder>
' Listens on 127.0.0.1:<port> and serves each connection on its own thread: PRELOGIN (no encryption),
' LOGIN7 (sa and the password; the catalog of Initial Catalog), SQL batches, RPC, ATTENTION.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Dim Password As String

    Sub Main(args As String())
        If args.Length < 4 Then
            Console.WriteLine("usage: SqlServer <port> <data folder> <sa password> <db scripts folder>") : Environment.Exit(2)
        End If
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Catalog.DataDir = Path.GetFullPath(args(1)) : Password = args(2) : Catalog.ScriptDir = Path.GetFullPath(args(3))
        Directory.CreateDirectory(Catalog.DataDir)
        Dim l As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        l.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Do
            Dim c = l.AcceptTcpClient()
            Dim th As New Thread(Sub() Serve(c)) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub

    Sub Serve(client As TcpClient)
        Dim db As Catalog = Nothing
        Try
            Using client
                Dim s = client.GetStream(), type As Byte
                Do
                    Dim m = TdsIn.Read(s, type)
                    If m Is Nothing Then Exit Do
                    Dim o = If(db Is Nothing, New TdsOut, db.Out)
                    Select Case type
                        Case &H12 ' PRELOGIN: VERSION, ENCRYPTION (not supported), INSTOPT, MARS (off)
                            o.B(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2, 0, 0)
                        Case &H10
                            db = Login(m, o)
                            If db Is Nothing Then TdsIn.Send(s, o.M.ToArray()) : Exit Do
                        Case 1 ' SQL batch, after its ALL_HEADERS
                            Dim h = BitConverter.ToInt32(m, 0)
                            db.Depth = 0 : db.Run(Encoding.Unicode.GetString(m, h, m.Length - h), New Dictionary(Of String, Object)(CI))
                            o.Done(&HFD, If(db.Failed, 2, 0), 0, 0)
                        Case 3
                            db.Rpc(m)
                        Case 6 ' ATTENTION: the reply was already sent
                            o.Done(&HFD, &H20, 0, 0)
                        Case Else
                            o.Done(&HFD, 0, 0, 0)
                    End Select
                    TdsIn.Send(s, o.M.ToArray())
                    o.M.SetLength(0)
                Loop
            End Using
        Catch ex As IOException
        Catch ex As Exception
            Console.WriteLine("connection error: " & ex.ToString())
        Finally
            If db IsNot Nothing Then db.Close()
        End Try
    End Sub

    ' LOGIN7: checks user and password, opens the catalog; replies LOGINACK and the environment, or the login error.
    Function Login(m As Byte(), o As TdsOut) As Catalog
        Dim field = Function(pos As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, pos), 2 * BitConverter.ToUInt16(m, pos + 2))
        Dim user = field(40), dbName = field(68)
        Dim pw = New Char(BitConverter.ToUInt16(m, 46) - 1) {}, p0 = BitConverter.ToUInt16(m, 44)
        Dim raw(2 * pw.Length - 1) As Byte
        For i = 0 To raw.Length - 1
            Dim b = m(p0 + i) Xor &HA5
            raw(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next
        If Not CI.Equals(user, "sa") OrElse Encoding.Unicode.GetString(raw) <> Password Then
            o.Err(18456, 14, "Login failed for user '" & user & "'.") : o.Done(&HFD, 2, 0, 0)
            Return Nothing
        End If
        Dim db = Catalog.Open(dbName)
        If db Is Nothing Then
            o.Err(4060, 11, "Cannot open database """ & dbName & """ requested by the login. The login failed.") : o.Done(&HFD, 2, 0, 0)
            Return Nothing
        End If
        o.Env(1, dbName, "master") : o.EnvCollation() : o.Env(2, "us_english", "")
        o.LoginAck() : o.Env(4, "4096", "4096") : o.Done(&HFD, 0, 0, 0)
        db.Out = o
        Return db
    End Function
End Module
