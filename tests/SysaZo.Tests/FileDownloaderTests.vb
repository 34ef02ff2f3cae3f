Imports System.IO
Imports System.Threading
Imports SysaZo.Bn.Classes
Imports Xunit

''' <summary>
''' Runs FileDownloader end to end against ServidorDescargas.Servidor listening on a loopback port
''' in the same process. Each test instance gets a new temporary folder holding a 3 MB file of
''' seeded random bytes. Descargador starts a server thread for that file and returns a downloader
''' aimed at it, and Esperar polls the BackgroundWorker until it stops. The tests then compare the
''' file on disk and the downloader's counters with the source bytes.
''' </summary>
Public Class FileDownloaderTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID-named folder per instance keeps the tests from seeing each other's partial files.
    ''' </summary>
    Private ReadOnly carpeta As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    Private ReadOnly original As String = Path.Combine(carpeta, "Talvino Servidor 64.exe")
    ''' <summary>
    ''' 3 * 1024 * 1024 = 3,145,728 bytes, many 64 KB read blocks, so a pause can land mid-file.
    ''' </summary>
    Private ReadOnly contenido(3 * 1024 * 1024 - 1) As Byte

    Public Sub New()
        ' The fixed seed gives the same bytes on every run, so a failure can be reproduced.
        Dim azar As New Random(7)
        azar.NextBytes(Me.contenido)
        File.WriteAllBytes(Me.original, Me.contenido)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Me.carpeta, True)
        File.Delete(Me.Destino)
    End Sub

    ''' <summary>Starts the stand-in server on a free port and returns a downloader pointed at it.</summary>
    Private Function Descargador(ByVal kbPorSegundo As Integer) As FileDownloader
        ' Binding to port 0 lets the system pick a free port; stopping the listener frees that
        ' port for the server to bind.
        Dim libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        libre.Start()
        Dim puerto As Integer = CType(libre.LocalEndpoint, Net.IPEndPoint).Port
        libre.Stop()
        Dim servidor As New ServidorDescargas.Servidor(Me.original, puerto, kbPorSegundo)
        Dim hilo As New Thread(AddressOf servidor.Atender)
        hilo.IsBackground = True
        hilo.Start()
        ' False means Start continues a partial file instead of deleting it, which the
        ' partial-file test needs.
        Dim descarga As New FileDownloader(False)
        descarga.LocalDirectory = Me.carpeta
        ' The URL's last segment is "download", but the server's Content-Disposition header sets
        ' the saved name to the original's file name.
        descarga.Files.Add(New FileDownloader.FileInfo("http://127.0.0.1:" & puerto & "/download?id=ARCHIVO_ID&export=download&confirm=t"))
        Return descarga
    End Function

    ''' <summary>The file as frmInicio looks for it.</summary>
    Private ReadOnly Property Destino As String
        Get
            ' Same join as DescargarArchivo, LocalDirectory & "\" & nombre.
            Return Me.carpeta & "\Talvino Servidor 64.exe"
        End Get
    End Property

    Private Shared Sub Esperar(ByVal descarga As FileDownloader)
        ' The 30-second limit keeps a stuck worker from hanging the run; the assert then fails
        ' instead.
        Dim limite As Date = Now.AddSeconds(30)
        Do While descarga.bgwDownloader.IsBusy AndAlso Now < limite
            Thread.Sleep(20)
        Loop
        Assert.False(descarga.bgwDownloader.IsBusy)
    End Sub

    <Fact>
    Public Sub FullDownloadEndsWithTheSameBytes()
        Dim descarga As FileDownloader = Me.Descargador(0)
        descarga.Start()
        Esperar(descarga)
        Assert.Equal(Me.contenido, File.ReadAllBytes(Me.Destino))
        Assert.True(descarga.descargo)
        ' bytesEnDisco / CurrentFileSize * 100 = 3145728 / 3145728 * 100 = 100.
        Assert.Equal(100.0, descarga.CurrentFilePercentage)
        Assert.Equal(Me.contenido.LongLength, descarga.CurrentFileSize)
        Assert.Equal(Me.contenido.LongLength, descarga.TotalProgress)
    End Sub

    <Fact>
    Public Sub PartialFileIsContinuedAndCompleteFileIsNotFetchedAgain()
        ' With 1,000,000 bytes already on disk, the range request gets a 206, so TotalProgress
        ' counts only 3,145,728 - 1,000,000 = 2,145,728.
        File.WriteAllBytes(Me.Destino, Me.contenido.Take(1000000).ToArray())
        Dim descarga As FileDownloader = Me.Descargador(0)
        descarga.Start()
        Esperar(descarga)
        Assert.Equal(Me.contenido, File.ReadAllBytes(Me.Destino))
        Assert.Equal(Me.contenido.LongLength - 1000000, descarga.TotalProgress)

        ' Now bytesEnDisco equals CurrentFileSize, so DescargarArchivo returns before any GET and
        ' TotalProgress stays at the 0 that Start set.
        descarga.Start()
        Esperar(descarga)
        Assert.Equal(0L, descarga.TotalProgress)
        Assert.True(descarga.descargo)
        Assert.Equal(100.0, descarga.CurrentFilePercentage)
    End Sub

    <Fact>
    Public Sub PauseStopsTheFileAndResumeFinishesIt()
        ' At 512 KB/s the server sends 52,428-byte blocks every 100 ms, about six seconds for the
        ' file, so there is time to pause mid-file.
        Dim descarga As FileDownloader = Me.Descargador(512)
        Dim avisos As Integer = 0
        ' The handler may run off the test thread, hence Interlocked.
        AddHandler descarga.ProgressChanged, Sub() Interlocked.Increment(avisos)
        descarga.Start()
        ' The first report comes after at least 250 ms of transfer, so some bytes are already
        ' written.
        Do While avisos = 0
            Thread.Sleep(20)
        Loop
        descarga.Pause()
        Esperar(descarga)
        Assert.True(descarga.IsPaused)
        Assert.False(descarga.descargo)
        Dim largo As Long = New FileInfo(Me.Destino).Length
        Assert.InRange(largo, 1L, Me.contenido.LongLength - 1)
        ' The length is unchanged after 500 ms, so the transfer really stopped.
        Thread.Sleep(500)
        Assert.Equal(largo, New FileInfo(Me.Destino).Length)

        descarga.Resume()
        Esperar(descarga)
        Assert.False(descarga.IsPaused)
        Assert.True(descarga.descargo)
        Assert.Equal(Me.contenido, File.ReadAllBytes(Me.Destino))
        ' Resume does not reset TotalProgress, so bytes from before and after the pause add up to
        ' the full length.
        Assert.Equal(Me.contenido.LongLength, descarga.TotalProgress)
    End Sub

    <Fact>
    Public Sub UnreachableServerLeavesTheDownloadPaused()
        Dim descarga As New FileDownloader(False)
        descarga.LocalDirectory = Me.carpeta
        ' Nothing listens on port 1; the HEAD request throws, and RunWorkerCompleted sets pausado.
        descarga.Files.Add(New FileDownloader.FileInfo("http://127.0.0.1:1/download"))
        descarga.Start()
        Esperar(descarga)
        Assert.True(descarga.IsPaused)
        Assert.False(descarga.descargo)
    End Sub

    <Fact>
    Public Sub FormatSizeBinaryUsesBinaryUnitsAndTheDecimalsAsked()
        Assert.Equal("1023 B", FileDownloader.FormatSizeBinary(1023, 0))
        ' Building the expected text with ToString("F2") matches the current culture's decimal
        ' separator.
        Assert.Equal(1.5.ToString("F2") & " KB", FileDownloader.FormatSizeBinary(1536, 2))
        Assert.Equal(20.0.ToString("F1") & " MB", FileDownloader.FormatSizeBinary(20L * 1024 * 1024, 1))
        ' TB is the last unit, so the loop stops there and 1024 is not divided again.
        Assert.Equal("1024 TB", FileDownloader.FormatSizeBinary(1024L ^ 5, 0))
    End Sub

End Class
