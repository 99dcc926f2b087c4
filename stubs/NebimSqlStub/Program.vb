' Stand-in for the store's SQL Server holding the Nebim database (not a SQL Server): it speaks as
' much of the TDS protocol as System.Data.SqlClient needs to log in and run SQL batches, and hands
' the program's SQL to PostgreSQL, so that the program's own queries run on real data.
' Usage: NebimSqlStub [port, default 1433] [schema file whose column spellings answer "select *"]
' The PostgreSQL host is PGHOST (default 127.0.0.1).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Module Program
    ''' <summary>Spelling of the schema's column names, by their lower-case form.</summary>
    Friend ReadOnly SchemaNames As New Dictionary(Of String, String)

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        If args.Length > 1 Then SqlText.AddNames(File.ReadAllText(args(1)), SchemaNames)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient())
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub
End Module
