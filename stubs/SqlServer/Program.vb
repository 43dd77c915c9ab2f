' Stand-in for Microsoft SQL Server (the server the SqlClient connection strings name): listens for TDS
' clients and hands every statement on to MariaDB. Options: --port N (default 1433), --bind ADDRESS
' (default 127.0.0.1), --mariadb HOST:PORT (default 127.0.0.1:3306); or app settings Port, Bind,
' MariaDbHost, MariaDbPort.
Imports System.Configuration
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        Dim port = CInt(If(ConfigurationManager.AppSettings("Port"), "1433"))
        Dim bind = If(ConfigurationManager.AppSettings("Bind"), "127.0.0.1")
        Dim myHost = If(ConfigurationManager.AppSettings("MariaDbHost"), "127.0.0.1")
        Dim myPort = CInt(If(ConfigurationManager.AppSettings("MariaDbPort"), "3306"))
        For i = 0 To args.Length - 2
            Select Case args(i).ToLowerInvariant()
                Case "--port" : port = CInt(args(i + 1))
                Case "--bind" : bind = args(i + 1)
                Case "--mariadb"
                    Dim hp = args(i + 1).Split(":"c)
                    myHost = hp(0)
                    If hp.Length > 1 Then myPort = CInt(hp(1))
            End Select
        Next
        Dim listener As New TcpListener(IPAddress.Parse(bind), port)
        listener.Start()
        Console.WriteLine("SqlServer stand-in listening on {0}:{1}, MariaDB at {2}:{3}", bind, port, myHost, myPort)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim conn As New TdsConnection(client, myHost, myPort)
            Dim t As New Thread(AddressOf conn.Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Function
End Module
