' Stand-in for the routing server that MultiPanel EX drives, written from the client's code,
' not the real server. Console entry point:
'   mono RoutingServer.exe [port] [datafile]
' port defaults to 1250 (0 = any free port), datafile to system.txt beside the program.
' It listens on 127.0.0.1 only and runs until a line is typed on stdin, Ctrl+C, or it is killed
' (an empty or closed stdin, as in the background, does not stop it).

Option Strict Off
Option Explicit On

Imports System.Threading

Public Module Program

    Public Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 1250
        Dim dataFile As String = RoutingServer.DefaultDataFile()
        If args.Length >= 1 Then port = CInt(args(0))
        If args.Length >= 2 Then dataFile = args(1)

        Dim server As New RoutingServer(dataFile)
        server.Log = Console.Out
        Dim bound As Integer = server.Start(port)
        Console.WriteLine("Routing server stand-in on 127.0.0.1:" & bound & " (" & dataFile & ")")

        Dim done As New ManualResetEvent(False)
        AddHandler Console.CancelKeyPress, Sub(sender, e)
                                               e.Cancel = True
                                               done.Set()
                                           End Sub
        Dim reader As New Thread(Sub()
                                     Try
                                         Dim line As String = Console.ReadLine()
                                         If line IsNot Nothing Then done.Set()
                                     Catch
                                     End Try
                                 End Sub)
        reader.IsBackground = True
        reader.Start()
        done.WaitOne()
        server.Stop()
        Return 0
    End Function

End Module
