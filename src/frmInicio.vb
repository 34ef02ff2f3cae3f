' Downloads a large server installer into the current directory with a shared FileDownloader, and
' counts the length of any installer already on disk as downloaded bytes in the progress text. On
' load the form reads installed .NET Framework versions from the registry, checks free disk space,
' then queues a single URL and starts the downloader. The downloader's ProgressChanged event
' drives the progress bar, label and button states, while the pause and resume buttons forward to
' the same downloader. Closing pauses the download first, and the report dialog's result decides
' whether Close or Report is offered once the download completes.
Imports System.IO

Imports SysaZo.Bn.Classes

Public Class frmInicio

    ''' <summary>
    ''' Length of an installer file found at load, or zero when none exists; it is added to
    ''' TotalProgress so the label includes bytes already on disk.
    ''' </summary>
    Private tamañoInicial As Long = 0
    Public WithEvents descarga As New SysaZo.Bn.Classes.FileDownloader(False)


    ''' <summary>
    ''' Esta variable hace referencia a la ruta donde se va a descargar el archivo, lleva el mismo nombre que la propiedad del FileDownloader (LocalDirectory)
    ''' pero esta en ingles
    ''' </summary>
    Public ruta As String = System.Environment.CurrentDirectory
    ''' <summary>
    ''' Free space required before starting, compared with AvailableFreeSpace in Load.
    ''' </summary>
    Public tamArchivo As Long = 4000000000
    Public descargo As Boolean = False
    ''' <summary>
    ''' Copied from frmFinaliza.envio after the report dialog; when true at 100 percent, Close is
    ''' enabled instead of Report.
    ''' </summary>
    Public envioFormularioAdmes As Boolean
    Public frameWorkOK As Boolean = False
    Private frameWork2 As Boolean = False
    Private frameWork3 As Boolean = False
    Private frameWork35 As Boolean = False
    Private frameWork4 As Boolean = False
    Private ultimoFrameWork As String = ""

    Private Sub btnPausar_Click(sender As Object, e As EventArgs) Handles btnPausar.Click
        Me.descarga.Pause()
    End Sub

    Private Sub btnContinuar_Click(sender As Object, e As EventArgs) Handles btnContinuar.Click
        Me.descarga.Resume()
    End Sub

    ''' <summary>
    ''' Also called directly by administraBotones. The blocks run in order: in-progress state, then
    ''' paused, then completed, so a later matching block overrides the earlier button states and
    ''' text.
    ''' </summary>
    Private Sub descarga_ProgressChanged() Handles descarga.ProgressChanged

        'Muestro el progreso
        Me.btnPausar.Enabled = True
        Me.btnContinuar.Enabled = False
        Me.btnInformar.Enabled = False

        Me.pBarFileProgress.Value = Me.descarga.CurrentFilePercentage

        'agrego el tamaño inicial del archivo para contabilizar el tamaño total
        Me.lblFileProgressDetails.Text = String.Format("Descargando {0} de {1} ({2}%)", _
            FileDownloader.FormatSizeBinary(Me.descarga.TotalProgress + Me.tamañoInicial, 2), _
            FileDownloader.FormatSizeBinary(Me.descarga.CurrentFileSize, 2), _
            Me.descarga.CurrentFilePercentage.ToString("0")) _
        & String.Format(" : {0}/s", _
            FileDownloader.FormatSizeBinary(Me.descarga.DownloadSpeed, 2))

        If Me.descarga.IsPaused Then
            'Muestro que el progreso de descarga esta pausado
            Me.lblFileProgressDetails.Text = "Descarga Pausada"
            Me.btnPausar.Enabled = False
            Me.btnContinuar.Enabled = True
            Me.btnInformar.Enabled = False
        End If

        If Me.descarga.CurrentFilePercentage = 100 Then
            'Muestro que la descarga esta completa
            Me.lblFileProgressDetails.Text = "Descarga Completada"
            Me.btnPausar.Enabled = False
            Me.btnContinuar.Enabled = False
            If Me.envioFormularioAdmes Then
                Me.btnInformar.Enabled = False
                Me.btnCerrar.Enabled = True
            Else
                Me.btnInformar.Enabled = True
                Me.btnCerrar.Enabled = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' The steps run in order: framework check, detection of an existing file, space check, then
    ''' download start. If space is short, Exit Sub returns before the download starts and before
    ''' ControlBox is hidden.
    ''' </summary>
    Private Sub frmInicio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.verificarFrameWork()

        If System.Environment.Is64BitOperatingSystem Then
            ' The installer file name depends on whether the operating system is 64-bit.
            If IO.File.Exists(Me.ruta & "\Talvino Servidor 64.exe") Then
                Dim tamañoArchivo As New FileInfo(Me.ruta & "\Talvino Servidor 64.exe")
                Me.tamañoInicial = tamañoArchivo.Length
                Me.tamArchivo = 4000000000
            End If
        Else
            If IO.File.Exists(Me.ruta & "\Talvino Servidor 32.exe") Then
                Dim tamañoArchivo As New FileInfo(Me.ruta & "\Talvino Servidor 32.exe")
                Me.tamañoInicial = tamañoArchivo.Length
                Me.tamArchivo = 4000000000
            End If
        End If

        'Verifico que haya espacio suficiente para descargar el archivo
        Dim unidad As String = Me.ruta.Substring(0, 1)
        Dim info As New IO.DriveInfo(unidad)

        If info.AvailableFreeSpace < Me.tamArchivo Then
            MsgBox("No hay suficiente espacio en el disco. Se requieren 4 Gigabytes libres ")
            Exit Sub
        End If

        If Me.tamañoInicial > 0 Then
            MsgBox("La descarga de Talvino continuara", MsgBoxStyle.Information)
        Else
            MsgBox("La descarga de Talvino comenzará automaticamente", MsgBoxStyle.Information)
        End If

        ' Hiding the ControlBox leaves btnCerrar as the way out, and btnCerrar pauses the download
        ' before closing.
        Me.ControlBox = False
        Me.btnPausar.Enabled = False
        Me.btnContinuar.Enabled = False

        Me.lblFileProgressDetails.Text = "El sistema se esta preparando para comenzar la descarga. Por favor aguarde"

        With descarga

            ' Clearing the list first ensures that only the one URL below is queued.
            .Files.Clear()

            .LocalDirectory = Me.ruta

            Dim URL As String
            If System.Environment.Is64BitOperatingSystem Then
                URL = My.Settings.ServidorDescargas & "/download?id=ARCHIVO_ID&export=download&confirm=t"
            Else
                URL = My.Settings.ServidorDescargas & "/download?id=ARCHIVO_ID&export=download&confirm=t"
            End If

            .Files.Add(New SysaZo.Bn.Classes.FileDownloader.FileInfo(URL))

            .Start()

        End With

        ' DoEvents runs once if the worker is busy, processing pending UI messages without waiting
        ' for the download to finish.
        If descarga.bgwDownloader.IsBusy Then
            Application.DoEvents()
        End If

        If Me.descarga.descargo Then
            Me.btnInformar.Enabled = True
            Me.btnCerrar.Enabled = True
        End If

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click

        Dim valor As DialogResult = MessageBox.Show("Esta seguro que desea salir?", "Sysazo", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' The download is paused rather than cancelled, and the form waits three seconds before
        ' closing to let the pause take effect.
        If valor = Windows.Forms.DialogResult.Yes Then
            'Temporalmente cierra, pero siempre se deja la descarga pausada para continuar
            descarga.Pause()
            btnContinuar.Enabled = False

            Application.DoEvents()

            ' Dejo abierto tres segundos para permitir que la descarga se pause
            Pausa(3)

            Me.Close()
        End If

    End Sub

    Private Sub btnInformar_Click(sender As Object, e As EventArgs) Handles btnInformar.Click

        ' ShowDialog blocks until frmFinaliza closes, so envio is read after the user finishes
        ' with it, and Close is enabled whatever the result.
        Dim otro As New frmFinaliza
        otro.ShowDialog()
        Me.envioFormularioAdmes = otro.envio
        Me.administraBotones()
        Me.btnCerrar.Enabled = True

    End Sub
    ''' <summary>
    ''' Acts only once the report is sent and the download is at 100 percent, then reruns the
    ''' progress handler to refresh the label and buttons.
    ''' </summary>
    Private Sub administraBotones()
        If Me.envioFormularioAdmes Then
            If Me.descarga.CurrentFilePercentage = 100 Then
                Me.btnCerrar.Enabled = True
                Me.btnInformar.Enabled = False
                Me.descarga_ProgressChanged()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Busy-waits while keeping the UI responsive: with segundos = 3 the target is the current tick
    ''' count plus 3000 ms, and messages are pumped until that tick is reached.
    ''' </summary>
    Private Sub Pausa(ByVal segundos As Double)
        Dim ContaTicks As Long
        ContaTicks = My.Computer.Clock.TickCount + (segundos * 1000)
        Do While ContaTicks > My.Computer.Clock.TickCount
            Application.DoEvents()
        Loop
    End Sub

    Private Sub verificarFrameWork()
        'Versiones del .NET Framework instaladas: una clave ausente es una version no instalada
        Dim ndp As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\"
        ' A missing key or Install value does not compare equal to 1, so that version counts as
        ' not installed.
        Me.frameWork2 = My.Computer.Registry.GetValue(ndp & "v2.0.50727", "Install", 0) = 1
        Me.frameWork3 = My.Computer.Registry.GetValue(ndp & "v3.0", "Install", 0) = 1
        Me.frameWork35 = My.Computer.Registry.GetValue(ndp & "v3.5", "Install", 0) = 1
        Me.frameWork4 = My.Computer.Registry.GetValue(ndp & "v4\Full", "Install", 0) = 1
        Me.frameWorkOK = Me.frameWork2 Or Me.frameWork3 Or Me.frameWork35 Or Me.frameWork4
        ' The versions are checked from newest to oldest, so with 3.5 and 2.0 installed the result
        ' is "3.5", and with none it is "".
        Me.ultimoFrameWork = If(Me.frameWork4, "4.0", If(Me.frameWork35, "3.5", If(Me.frameWork3, "3.0", If(Me.frameWork2, "2.0", ""))))
    End Sub

End Class
