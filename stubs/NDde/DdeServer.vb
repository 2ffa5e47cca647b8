' Stand-in for the NDde library, which can't be had here, and DDE, which does not exist on this
' machine. Only what ValsaTro calls: a DdeServer registered under a service name, whose Execute
' commands are handed to OnExecute. Here a client connects over TCP on 127.0.0.1: Register writes
' the listening port into <temp folder>\<service>.dde, each line the client sends is one Execute
' command, and the name of its ExecuteResult goes back as one line.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace NDde.Server

    Public Enum ExecuteResult
        Processed
        NotProcessed
    End Enum

    ''' <summary>The client connection that sent a command.</summary>
    Public Class DdeConversation
    End Class

    Public Class DdeServer
        Implements IDisposable

        Private ReadOnly mService As String
        Private mListener As TcpListener

        Public Sub New(service As String)
            mService = service
        End Sub

        ''' <summary>The file that tells clients the port of this service.</summary>
        Private ReadOnly Property PortFile As String
            Get
                Return Path.Combine(Path.GetTempPath(), mService & ".dde")
            End Get
        End Property

        Public Sub Register()
            mListener = New TcpListener(IPAddress.Loopback, 0)
            mListener.Start()
            File.WriteAllText(PortFile, CType(mListener.LocalEndpoint, IPEndPoint).Port.ToString())
            Dim t As New Thread(AddressOf AcceptLoop)
            t.IsBackground = True
            t.Start(mListener)
        End Sub

        Private Sub AcceptLoop(state As Object)
            Dim listener As TcpListener = CType(state, TcpListener)
            Try
                Do
                    Dim client As TcpClient = listener.AcceptTcpClient()
                    Dim t As New Thread(AddressOf Serve)
                    t.IsBackground = True
                    t.Start(client)
                Loop
            Catch ex As SocketException
                ' The listener was stopped by Dispose.
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Private Sub Serve(state As Object)
            Using client As TcpClient = CType(state, TcpClient)
                Try
                    Dim conversation As New DdeConversation()
                    Dim reader As New StreamReader(client.GetStream())
                    Dim writer As New StreamWriter(client.GetStream())
                    writer.AutoFlush = True
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        writer.WriteLine(OnExecute(conversation, line).ToString())
                        line = reader.ReadLine()
                    End While
                Catch ex As IOException
                    ' The client went away.
                End Try
            End Using
        End Sub

        Protected Overridable Function OnExecute(conversation As DdeConversation, command As String) As ExecuteResult
            Return ExecuteResult.NotProcessed
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If mListener IsNot Nothing Then
                mListener.Stop()
                mListener = Nothing
                File.Delete(PortFile)
            End If
        End Sub
    End Class

End Namespace
