' Stands in for the outside services the app talks to: starts the SQL Server, 3DRX and TouchSMS stand-ins.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

''' <summary>
''' Main runs schema.sql and sample-data.sql only when the SQLite file did not exist before, starts
''' Tds on the SQL port and the two HTTP listeners on background threads, then sleeps forever so
''' that they keep running.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim dbFile = If(args.Length > 0, args(0), "stubs.db")
        Dim sqlPort = If(args.Length > 1, CInt(args(1)), 14330)
        Dim apiPort = If(args.Length > 2, CInt(args(2)), 18080)
        Dim smsPort = If(args.Length > 3, CInt(args(3)), 18081)
        Dim isNew = Not File.Exists(dbFile)
        Dim db As New SqliteConnection("Data Source=" & dbFile)
        db.Open()
        If isNew Then
            For Each f In {"schema.sql", "sample-data.sql"}
                Using cmd = db.CreateCommand()
                    cmd.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, f))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If
        Call New Tds(db, sqlPort).Start()
        ServeHttp(apiPort, Sub(ctx) Api3DRX.Handle(ctx, apiPort))
        ServeHttp(smsPort, AddressOf TouchSms.Handle)
        Console.WriteLine($"stubs listening: sql {sqlPort}, 3drx {apiPort}, touchsms {smsPort}")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ' Answers the requests on 127.0.0.1:port one at a time on a background thread.
    Sub ServeHttp(port As Integer, handler As Action(Of HttpListenerContext))
        Dim l As New HttpListener()
        l.Prefixes.Add($"http://127.0.0.1:{port}/")
        l.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim ctx = l.GetContext()
                                    Try
                                        handler(ctx)
                                    Catch ex As Exception
                                        Console.Error.WriteLine(ex.Message)
                                    End Try
                                    ctx.Response.Close()
                                Loop
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Sub Reply(ctx As HttpListenerContext, status As Integer, contentType As String, body As String)
        Dim b = Encoding.UTF8.GetBytes(body)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType & "; charset=utf-8"
        ctx.Response.ContentLength64 = b.Length
        ctx.Response.OutputStream.Write(b, 0, b.Length)
    End Sub
End Module
