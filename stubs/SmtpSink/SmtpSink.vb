' Stand-in for a mail server (none is to be had here): a plain SMTP sink bound to 127.0.0.1. It
' takes every message it is sent, with no sign-in and no relaying, and stores each one as it came
' (headers, body, attachments) in a file <n>.eml of its folder, so a run can be read.
' Start: mono SmtpSink.exe <port> <folder>. Tests may run it in their own process (New Sink).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace SmtpSink

    Public Class Sink
        Private ReadOnly _listener As TcpListener
        Private ReadOnly _folder As String
        Private _count As Integer

        Public Sub New(ByVal port As Integer, ByVal folder As String)
            _folder = folder
            Directory.CreateDirectory(folder)
            _listener = New TcpListener(IPAddress.Loopback, port)
            _listener.Start()
            Dim accepting As New Thread(AddressOf Accept) With {.IsBackground = True}
            accepting.Start()
        End Sub

        ''' <summary>The port listened on (the one asked for, or the one given for 0).</summary>
        Public ReadOnly Property Port() As Integer
            Get
                Return CType(_listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Public Sub [Stop]()
            _listener.Stop()
        End Sub

        Private Sub Accept()
            Try
                Do
                    Dim client As TcpClient = _listener.AcceptTcpClient()
                    Dim session As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                    session.Start()
                Loop
            Catch ex As SocketException ' stopped
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Private Sub Serve(ByVal client As TcpClient)
            Using stream As NetworkStream = client.GetStream(), reader As New StreamReader(stream),
                  writer As New StreamWriter(stream) With {.NewLine = vbCrLf, .AutoFlush = True}
                writer.WriteLine("220 127.0.0.1 SMTP sink")
                Do
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                    Select Case verb
                        Case "EHLO", "HELO", "MAIL", "RCPT", "RSET", "NOOP"
                            writer.WriteLine("250 OK")
                        Case "DATA"
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim message As New Text.StringBuilder
                            Do
                                line = reader.ReadLine()
                                If line Is Nothing OrElse line = "." Then Exit Do
                                message.Append(If(line.StartsWith(".."), line.Substring(1), line)).Append(vbCrLf)
                            Loop
                            File.WriteAllText(Path.Combine(_folder, Interlocked.Increment(_count) & ".eml"), message.ToString())
                            writer.WriteLine("250 OK: stored")
                        Case "QUIT"
                            writer.WriteLine("221 Bye")
                            Exit Do
                        Case Else
                            writer.WriteLine("502 Command not implemented")
                    End Select
                Loop
            End Using
            client.Close()
        End Sub

        Public Shared Sub Main(ByVal args() As String)
            Dim sink As New Sink(CInt(args(0)), args(1))
            Console.WriteLine("SMTP sink on 127.0.0.1:" & sink.Port & ", storing in " & args(1))
            Thread.Sleep(Timeout.Infinite)
        End Sub
    End Class

End Namespace
