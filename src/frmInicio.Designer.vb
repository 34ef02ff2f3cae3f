<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInicio
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInicio))
        Me.pBarFileProgress = New System.Windows.Forms.ProgressBar()
        Me.lblFileProgressDetails = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DatosTalvino = New System.Windows.Forms.TextBox()
        Me.btnInformar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnContinuar = New System.Windows.Forms.Button()
        Me.btnPausar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pBarFileProgress
        '
        Me.pBarFileProgress.Location = New System.Drawing.Point(11, 130)
        Me.pBarFileProgress.Name = "pBarFileProgress"
        Me.pBarFileProgress.Size = New System.Drawing.Size(460, 28)
        Me.pBarFileProgress.TabIndex = 5
        '
        'lblFileProgressDetails
        '
        Me.lblFileProgressDetails.AutoSize = True
        Me.lblFileProgressDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileProgressDetails.Location = New System.Drawing.Point(21, 202)
        Me.lblFileProgressDetails.Name = "lblFileProgressDetails"
        Me.lblFileProgressDetails.Size = New System.Drawing.Size(0, 13)
        Me.lblFileProgressDetails.TabIndex = 6
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(100, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(327, 29)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Administrador de descarga"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DatosTalvino)
        Me.Panel1.Location = New System.Drawing.Point(0, 283)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 19)
        Me.Panel1.TabIndex = 11
        '
        'DatosTalvino
        '
        Me.DatosTalvino.BackColor = System.Drawing.SystemColors.Control
        Me.DatosTalvino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatosTalvino.Enabled = False
        Me.DatosTalvino.Location = New System.Drawing.Point(0, 0)
        Me.DatosTalvino.Name = "DatosTalvino"
        Me.DatosTalvino.Size = New System.Drawing.Size(484, 20)
        Me.DatosTalvino.TabIndex = 24
        Me.DatosTalvino.Text = "TALVINO  -  Teléfonos : +54  0000-5550100 (Lineas Rotativas)- soporte@empresa.example"
        Me.DatosTalvino.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnInformar
        '
        Me.btnInformar.Image = My.Resources.Resources.M16x12
        Me.btnInformar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInformar.Location = New System.Drawing.Point(395, 252)
        Me.btnInformar.Name = "btnInformar"
        Me.btnInformar.Size = New System.Drawing.Size(76, 25)
        Me.btnInformar.TabIndex = 12
        Me.btnInformar.Text = "Informar"
        Me.btnInformar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInformar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Image = My.Resources.Resources.StatusError
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(313, 252)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(76, 25)
        Me.btnCerrar.TabIndex = 9
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnContinuar
        '
        Me.btnContinuar.Image = My.Resources.Resources.StatusDownload
        Me.btnContinuar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinuar.Location = New System.Drawing.Point(231, 252)
        Me.btnContinuar.Name = "btnContinuar"
        Me.btnContinuar.Size = New System.Drawing.Size(76, 25)
        Me.btnContinuar.TabIndex = 3
        Me.btnContinuar.Text = "Continuar"
        Me.btnContinuar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnContinuar.UseVisualStyleBackColor = True
        '
        'btnPausar
        '
        Me.btnPausar.Image = My.Resources.Resources.StatusPaused
        Me.btnPausar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPausar.Location = New System.Drawing.Point(149, 252)
        Me.btnPausar.Name = "btnPausar"
        Me.btnPausar.Size = New System.Drawing.Size(76, 25)
        Me.btnPausar.TabIndex = 2
        Me.btnPausar.Text = "Pausar"
        Me.btnPausar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPausar.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.m2
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(69, 63)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'frmInicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(482, 300)
        Me.Controls.Add(Me.btnInformar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFileProgressDetails)
        Me.Controls.Add(Me.pBarFileProgress)
        Me.Controls.Add(Me.btnContinuar)
        Me.Controls.Add(Me.btnPausar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInicio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sysazo - Versión: 1.0.0.0"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPausar As System.Windows.Forms.Button
    Friend WithEvents btnContinuar As System.Windows.Forms.Button
    Friend WithEvents pBarFileProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFileProgressDetails As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DatosTalvino As System.Windows.Forms.TextBox
    Friend WithEvents btnInformar As System.Windows.Forms.Button

End Class
