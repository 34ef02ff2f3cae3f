Imports System.ComponentModel
Imports System.Net

Namespace Bn.Classes

    ''' <summary>
    ''' Descarga los archivos de Files, uno tras otro, en LocalDirectory, con bgwDownloader.
    ''' Los eventos ProgressChanged llegan en el hilo que llamo a Start o Resume.
    ''' </summary>
    Public Class FileDownloader

        Public Class FileInfo
            Public Path As String

            Public Sub New(ByVal path As String)
                Me.Path = path
            End Sub
        End Class

        Public Event ProgressChanged()

        Public WithEvents bgwDownloader As New BackgroundWorker With {.WorkerReportsProgress = True}
        Public Files As New List(Of FileInfo)
        Public LocalDirectory As String
        ''' <summary>Tamaño completo del archivo actual, en bytes.</summary>
        Public CurrentFileSize As Long
        ''' <summary>Bytes recibidos desde Start, sin los que ya estaban en disco.</summary>
        Public TotalProgress As Long
        ''' <summary>Bytes por segundo de la transferencia reciente.</summary>
        Public DownloadSpeed As Long
        ''' <summary>True cuando todos los archivos de Files estan completos en disco.</summary>
        Public descargo As Boolean

        ''' <summary>True: Start descarga cada archivo desde cero. False: continua el parcial.</summary>
        Private ReadOnly empezarDeCero As Boolean
        Private reanudando As Boolean
        Private pausado As Boolean
        Private bytesEnDisco As Long

        Public Sub New(ByVal empezarDeCero As Boolean)
            Me.empezarDeCero = empezarDeCero
        End Sub

        Public ReadOnly Property IsPaused As Boolean
            Get
                Return Me.pausado
            End Get
        End Property

        Public ReadOnly Property CurrentFilePercentage As Double
            Get
                If Me.CurrentFileSize <= 0 Then Return 0
                Return Me.bytesEnDisco / Me.CurrentFileSize * 100
            End Get
        End Property

        Public Sub Start()
            Me.TotalProgress = 0
            Me.descargo = False
            Me.reanudando = False
            Me.Ejecutar()
        End Sub

        ''' <summary>
        ''' La transferencia se detiene en el siguiente bloque, con lo recibido escrito en disco.
        ''' </summary>
        Public Sub Pause()
            Me.pausado = True
        End Sub

        ''' <summary>
        ''' Continua desde los bytes que hay en disco.
        ''' </summary>
        Public Sub [Resume]()
            Me.reanudando = True
            Me.Ejecutar()
        End Sub

        Private Sub Ejecutar()
            If Me.bgwDownloader.IsBusy Then Exit Sub
            Me.pausado = False
            Me.bgwDownloader.RunWorkerAsync()
        End Sub

        Private Sub bgwDownloader_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwDownloader.DoWork
            For Each archivo As FileInfo In Me.Files
                If Not Me.DescargarArchivo(archivo) Then Exit Sub
            Next
            Me.descargo = True
        End Sub

        ''' <summary>
        ''' Devuelve False si la descarga se pauso antes de completar el archivo.
        ''' </summary>
        Private Function DescargarArchivo(ByVal archivo As FileInfo) As Boolean
            Dim nombre As String = New Uri(archivo.Path).Segments.Last()
            Dim consulta As HttpWebRequest = WebRequest.Create(archivo.Path)
            consulta.Method = "HEAD"
            Using respuesta As WebResponse = consulta.GetResponse()
                Me.CurrentFileSize = respuesta.ContentLength
                If Not String.IsNullOrEmpty(respuesta.Headers("Content-Disposition")) Then
                    nombre = New Mime.ContentDisposition(respuesta.Headers("Content-Disposition")).FileName
                End If
            End Using

            'Misma forma de ruta que usa frmInicio para buscar el archivo
            Dim destino As String = Me.LocalDirectory & "\" & nombre
            If Me.empezarDeCero AndAlso Not Me.reanudando Then IO.File.Delete(destino)
            Me.bytesEnDisco = If(IO.File.Exists(destino), New IO.FileInfo(destino).Length, 0)
            If Me.bytesEnDisco >= Me.CurrentFileSize Then Return True

            Dim peticion As HttpWebRequest = WebRequest.Create(archivo.Path)
            If Me.bytesEnDisco > 0 Then peticion.AddRange(Me.bytesEnDisco)
            Using respuesta As HttpWebResponse = peticion.GetResponse()
                'Un servidor que no atiende el rango manda el archivo entero
                If respuesta.StatusCode <> HttpStatusCode.PartialContent Then Me.bytesEnDisco = 0
                Using entrada As IO.Stream = respuesta.GetResponseStream(), _
                      salida As New IO.FileStream(destino, If(Me.bytesEnDisco > 0, IO.FileMode.Append, IO.FileMode.Create))
                    Dim bloque(65535) As Byte
                    Dim leidos As Integer = entrada.Read(bloque, 0, bloque.Length)
                    Dim reloj As Stopwatch = Stopwatch.StartNew()
                    Dim bytesMedidos As Long = 0
                    Do While leidos > 0
                        salida.Write(bloque, 0, leidos)
                        Me.bytesEnDisco += leidos
                        Me.TotalProgress += leidos
                        bytesMedidos += leidos
                        If reloj.ElapsedMilliseconds >= 250 Then
                            Me.DownloadSpeed = bytesMedidos * 1000 \ reloj.ElapsedMilliseconds
                            bytesMedidos = 0
                            reloj.Restart()
                            Me.bgwDownloader.ReportProgress(0)
                        End If
                        If Me.pausado Then
                            peticion.Abort()
                            Return False
                        End If
                        leidos = entrada.Read(bloque, 0, bloque.Length)
                    Loop
                End Using
            End Using
            Return True
        End Function

        Private Sub bgwDownloader_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwDownloader.ProgressChanged
            RaiseEvent ProgressChanged()
        End Sub

        ''' <summary>
        ''' Avisa el final, la pausa o un error; tras un error la descarga queda pausada para continuar.
        ''' </summary>
        Private Sub bgwDownloader_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwDownloader.RunWorkerCompleted
            If e.Error IsNot Nothing Then Me.pausado = True
            RaiseEvent ProgressChanged()
        End Sub

        ''' <summary>
        ''' El tamaño en unidades binarias (pasos de 1024), con tantos decimales.
        ''' </summary>
        Public Shared Function FormatSizeBinary(ByVal size As Long, ByVal decimals As Integer) As String
            Dim unidades() As String = {"B", "KB", "MB", "GB", "TB"}
            Dim valor As Double = size
            Dim unidad As Integer = 0
            Do While valor >= 1024 AndAlso unidad < unidades.Length - 1
                valor /= 1024
                unidad += 1
            Loop
            Return valor.ToString("F" & decimals) & " " & unidades(unidad)
        End Function

    End Class

End Namespace
