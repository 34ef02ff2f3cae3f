' Stand-in for the real download server, which can't be reached here: it serves one file
' on http://127.0.0.1:<port>/ for any path, with HEAD, Content-Disposition and byte ranges.
' Use: mono ServidorDescargas.exe <file> <port> [KB per second]
Imports System.IO
Imports System.Net

Public Class Servidor

    Private ReadOnly archivo As String
    Private ReadOnly bytesPorSegundo As Long
    Private ReadOnly escucha As New HttpListener

    Public Sub New(ByVal archivo As String, ByVal puerto As Integer, ByVal kbPorSegundo As Integer)
        Me.archivo = archivo
        Me.bytesPorSegundo = kbPorSegundo * 1024L
        Me.escucha.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        Me.escucha.Start()
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Dim servidor As New Servidor(args(0), CInt(args(1)), If(args.Length > 2, CInt(args(2)), 0))
        Console.WriteLine("Sirviendo " & args(0) & " en http://127.0.0.1:" & args(1) & "/")
        servidor.Atender()
    End Sub

    ''' <summary>Atiende cada pedido en su propio hilo, hasta que termine el proceso.</summary>
    Public Sub Atender()
        Do
            Dim contexto As HttpListenerContext = Me.escucha.GetContext()
            Dim hilo As New Threading.Thread(Sub() Me.Responder(contexto))
            hilo.IsBackground = True
            hilo.Start()
        Loop
    End Sub

    Private Sub Responder(ByVal contexto As HttpListenerContext)
        Dim pedido As HttpListenerRequest = contexto.Request
        Dim respuesta As HttpListenerResponse = contexto.Response
        Dim rango As String = pedido.Headers("Range")
        Console.WriteLine(pedido.HttpMethod & " " & pedido.RawUrl & " Range: " & If(rango, "-"))
        Dim largo As Long = New FileInfo(Me.archivo).Length
        Dim desde As Long = 0
        respuesta.AddHeader("Accept-Ranges", "bytes")
        respuesta.AddHeader("Content-Disposition", "attachment; filename=""" & Path.GetFileName(Me.archivo) & """")
        Try
            If rango IsNot Nothing AndAlso rango.StartsWith("bytes=") AndAlso rango.EndsWith("-") Then
                desde = CLng(rango.Substring(6, rango.Length - 7))
                If desde >= largo Then
                    respuesta.StatusCode = 416
                    respuesta.AddHeader("Content-Range", "bytes */" & largo)
                    respuesta.Close()
                    Exit Sub
                End If
                respuesta.StatusCode = 206
                respuesta.AddHeader("Content-Range", "bytes " & desde & "-" & (largo - 1) & "/" & largo)
            End If
            respuesta.ContentLength64 = largo - desde
            If pedido.HttpMethod = "HEAD" Then
                respuesta.Close()
                Exit Sub
            End If
            Using entrada As New FileStream(Me.archivo, FileMode.Open, FileAccess.Read)
                entrada.Position = desde
                ' Blocks of a tenth of a second at the given rate, or of 64 KB at full speed.
                Dim bloque(If(Me.bytesPorSegundo > 0, CInt(Me.bytesPorSegundo \ 10), 65536) - 1) As Byte
                Dim leidos As Integer = entrada.Read(bloque, 0, bloque.Length)
                Do While leidos > 0
                    respuesta.OutputStream.Write(bloque, 0, leidos)
                    If Me.bytesPorSegundo > 0 Then Threading.Thread.Sleep(100)
                    leidos = entrada.Read(bloque, 0, bloque.Length)
                Loop
            End Using
            respuesta.Close()
        Catch ex As Exception
            ' The client closed the connection, as it does when the download is paused.
            Console.WriteLine("Cortado: " & ex.Message)
        End Try
    End Sub

End Class
