' Stand-in for the licence and usage-report server that the licence code posts to (AI.RI, used
' by NJ's usage log; YG's reports). No such server is reachable here, so this one listens on the
' address it is given (the LicenceServer setting points the program at this machine) and
' refuses every request with 403 Forbidden.
Namespace LicenceServer

    Public NotInheritable Class StandIn
        Implements IDisposable

        Private ReadOnly listener As System.Net.HttpListener

        ''' <summary>
        ''' prefix: the address to answer on, such as http://localhost:PORT/.
        ''' </summary>
        Public Sub New(ByVal prefix As String)
            listener = New System.Net.HttpListener()
            listener.Prefixes.Add(prefix)
            listener.Start()
            listener.BeginGetContext(AddressOf Answer, Nothing)
        End Sub

        Private Sub Answer(ByVal result As IAsyncResult)
            Dim context As System.Net.HttpListenerContext
            Try
                context = listener.EndGetContext(result)
            Catch
                Return
            End Try
            Try
                listener.BeginGetContext(AddressOf Answer, Nothing)
            Catch
            End Try
            Try
                context.Request.InputStream.CopyTo(System.IO.Stream.Null)
                context.Response.StatusCode = 403
                context.Response.ContentLength64 = 0
                context.Response.Close()
            Catch
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                listener.Stop()
                listener.Close()
            Catch
            End Try
        End Sub

    End Class

End Namespace
