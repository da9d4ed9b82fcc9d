<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.LEstado = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelInternetStatus = New System.Windows.Forms.Label()
        Me.LabelSignalQuality = New System.Windows.Forms.Label()
        Me.LabelAdapterStatus = New System.Windows.Forms.Label()
        Me.TextBoxLogPath = New System.Windows.Forms.TextBox()
        Me.ButtonSaveLogPath = New System.Windows.Forms.Button()
        Me.TextBoxLogViewer = New System.Windows.Forms.TextBox()
        Me.NumericUpDownInterval = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxPing1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxPing2 = New System.Windows.Forms.TextBox()
        Me.TextBoxPing3 = New System.Windows.Forms.TextBox()
        Me.TextBoxPing4 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ButtonClearLog = New System.Windows.Forms.Button()
        Me.ButtonBrowseLogPath = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProgressBarSignalQuality = New System.Windows.Forms.ProgressBar()
        Me.Porcentaje = New System.Windows.Forms.Label()
        Me.CheckBoxStartup = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelUploadSpeed = New System.Windows.Forms.Label()
        Me.LabelDownloadSpeed = New System.Windows.Forms.Label()
        Me.CheckBoxDisableReactivation = New System.Windows.Forms.CheckBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.NumericUpDownInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton1, Me.LEstado})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 568)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(986, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LEstado
        '
        Me.LEstado.BackColor = System.Drawing.Color.Transparent
        Me.LEstado.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LEstado.Name = "LEstado"
        Me.LEstado.Size = New System.Drawing.Size(451, 17)
        Me.LEstado.Text = "Estado> Se ha cargado el supervisor WM4W correctamente. Version 1.1.0.0"
        '
        'LabelInternetStatus
        '
        Me.LabelInternetStatus.AutoSize = True
        Me.LabelInternetStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInternetStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelInternetStatus.Location = New System.Drawing.Point(72, 33)
        Me.LabelInternetStatus.Name = "LabelInternetStatus"
        Me.LabelInternetStatus.Size = New System.Drawing.Size(152, 18)
        Me.LabelInternetStatus.TabIndex = 2
        Me.LabelInternetStatus.Text = "LabelInternetStatus"
        '
        'LabelSignalQuality
        '
        Me.LabelSignalQuality.AutoSize = True
        Me.LabelSignalQuality.Location = New System.Drawing.Point(445, 197)
        Me.LabelSignalQuality.Name = "LabelSignalQuality"
        Me.LabelSignalQuality.Size = New System.Drawing.Size(94, 13)
        Me.LabelSignalQuality.TabIndex = 3
        Me.LabelSignalQuality.Text = "LabelSignalQuality"
        Me.LabelSignalQuality.Visible = False
        '
        'LabelAdapterStatus
        '
        Me.LabelAdapterStatus.AutoSize = True
        Me.LabelAdapterStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAdapterStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelAdapterStatus.Location = New System.Drawing.Point(71, 72)
        Me.LabelAdapterStatus.Name = "LabelAdapterStatus"
        Me.LabelAdapterStatus.Size = New System.Drawing.Size(153, 18)
        Me.LabelAdapterStatus.TabIndex = 4
        Me.LabelAdapterStatus.Text = "LabelAdapterStatus"
        '
        'TextBoxLogPath
        '
        Me.TextBoxLogPath.Location = New System.Drawing.Point(26, 141)
        Me.TextBoxLogPath.Name = "TextBoxLogPath"
        Me.TextBoxLogPath.Size = New System.Drawing.Size(485, 20)
        Me.TextBoxLogPath.TabIndex = 5
        '
        'ButtonSaveLogPath
        '
        Me.ButtonSaveLogPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaveLogPath.ForeColor = System.Drawing.Color.Indigo
        Me.ButtonSaveLogPath.Location = New System.Drawing.Point(619, 530)
        Me.ButtonSaveLogPath.Name = "ButtonSaveLogPath"
        Me.ButtonSaveLogPath.Size = New System.Drawing.Size(344, 28)
        Me.ButtonSaveLogPath.TabIndex = 6
        Me.ButtonSaveLogPath.Text = "Guardar opciones"
        Me.ButtonSaveLogPath.UseVisualStyleBackColor = True
        '
        'TextBoxLogViewer
        '
        Me.TextBoxLogViewer.BackColor = System.Drawing.Color.Black
        Me.TextBoxLogViewer.ForeColor = System.Drawing.Color.White
        Me.TextBoxLogViewer.Location = New System.Drawing.Point(26, 218)
        Me.TextBoxLogViewer.Multiline = True
        Me.TextBoxLogViewer.Name = "TextBoxLogViewer"
        Me.TextBoxLogViewer.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxLogViewer.Size = New System.Drawing.Size(576, 271)
        Me.TextBoxLogViewer.TabIndex = 7
        '
        'NumericUpDownInterval
        '
        Me.NumericUpDownInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDownInterval.Location = New System.Drawing.Point(204, 168)
        Me.NumericUpDownInterval.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.NumericUpDownInterval.Minimum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownInterval.Name = "NumericUpDownInterval"
        Me.NumericUpDownInterval.Size = New System.Drawing.Size(89, 22)
        Me.NumericUpDownInterval.TabIndex = 8
        Me.NumericUpDownInterval.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(299, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "milisegundos"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 197)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Estado del log:"
        '
        'TextBoxPing1
        '
        Me.TextBoxPing1.Location = New System.Drawing.Point(74, 9)
        Me.TextBoxPing1.Name = "TextBoxPing1"
        Me.TextBoxPing1.Size = New System.Drawing.Size(164, 20)
        Me.TextBoxPing1.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Estado 1:"
        '
        'TextBoxPing2
        '
        Me.TextBoxPing2.Location = New System.Drawing.Point(74, 35)
        Me.TextBoxPing2.Name = "TextBoxPing2"
        Me.TextBoxPing2.Size = New System.Drawing.Size(164, 20)
        Me.TextBoxPing2.TabIndex = 13
        '
        'TextBoxPing3
        '
        Me.TextBoxPing3.Location = New System.Drawing.Point(74, 61)
        Me.TextBoxPing3.Name = "TextBoxPing3"
        Me.TextBoxPing3.Size = New System.Drawing.Size(164, 20)
        Me.TextBoxPing3.TabIndex = 14
        '
        'TextBoxPing4
        '
        Me.TextBoxPing4.Location = New System.Drawing.Point(74, 87)
        Me.TextBoxPing4.Name = "TextBoxPing4"
        Me.TextBoxPing4.Size = New System.Drawing.Size(164, 20)
        Me.TextBoxPing4.TabIndex = 15
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TextBoxPing4)
        Me.Panel1.Controls.Add(Me.TextBoxPing1)
        Me.Panel1.Controls.Add(Me.TextBoxPing3)
        Me.Panel1.Controls.Add(Me.TextBoxPing2)
        Me.Panel1.Location = New System.Drawing.Point(575, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(252, 121)
        Me.Panel1.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Estado 4:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Estado 3:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Estado 2:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(23, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(228, 15)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Ruta del fichero de auditoría (log):"
        '
        'ButtonClearLog
        '
        Me.ButtonClearLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClearLog.Location = New System.Drawing.Point(369, 530)
        Me.ButtonClearLog.Name = "ButtonClearLog"
        Me.ButtonClearLog.Size = New System.Drawing.Size(233, 23)
        Me.ButtonClearLog.TabIndex = 18
        Me.ButtonClearLog.Text = "Borrar log del disco (historial)"
        Me.ButtonClearLog.UseVisualStyleBackColor = True
        '
        'ButtonBrowseLogPath
        '
        Me.ButtonBrowseLogPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBrowseLogPath.Location = New System.Drawing.Point(423, 165)
        Me.ButtonBrowseLogPath.Name = "ButtonBrowseLogPath"
        Me.ButtonBrowseLogPath.Size = New System.Drawing.Size(88, 23)
        Me.ButtonBrowseLogPath.TabIndex = 19
        Me.ButtonBrowseLogPath.Text = "Explorar ..."
        Me.ButtonBrowseLogPath.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(23, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(175, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Frecuencia de comprobación:"
        '
        'ProgressBarSignalQuality
        '
        Me.ProgressBarSignalQuality.Location = New System.Drawing.Point(706, 403)
        Me.ProgressBarSignalQuality.Name = "ProgressBarSignalQuality"
        Me.ProgressBarSignalQuality.Size = New System.Drawing.Size(158, 21)
        Me.ProgressBarSignalQuality.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarSignalQuality.TabIndex = 22
        '
        'Porcentaje
        '
        Me.Porcentaje.AutoSize = True
        Me.Porcentaje.BackColor = System.Drawing.Color.Transparent
        Me.Porcentaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Porcentaje.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Porcentaje.Location = New System.Drawing.Point(760, 183)
        Me.Porcentaje.Name = "Porcentaje"
        Me.Porcentaje.Size = New System.Drawing.Size(28, 39)
        Me.Porcentaje.TabIndex = 23
        Me.Porcentaje.Text = "."
        '
        'CheckBoxStartup
        '
        Me.CheckBoxStartup.AutoSize = True
        Me.CheckBoxStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxStartup.Location = New System.Drawing.Point(28, 532)
        Me.CheckBoxStartup.Name = "CheckBoxStartup"
        Me.CheckBoxStartup.Size = New System.Drawing.Size(247, 20)
        Me.CheckBoxStartup.TabIndex = 24
        Me.CheckBoxStartup.Text = "Iniciar el prograna con Windows"
        Me.CheckBoxStartup.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(579, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(181, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Orden de comprobación (4 ips)"
        '
        'LabelUploadSpeed
        '
        Me.LabelUploadSpeed.AutoSize = True
        Me.LabelUploadSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUploadSpeed.ForeColor = System.Drawing.Color.Maroon
        Me.LabelUploadSpeed.Location = New System.Drawing.Point(616, 175)
        Me.LabelUploadSpeed.Name = "LabelUploadSpeed"
        Me.LabelUploadSpeed.Size = New System.Drawing.Size(11, 16)
        Me.LabelUploadSpeed.TabIndex = 27
        Me.LabelUploadSpeed.Text = "-"
        '
        'LabelDownloadSpeed
        '
        Me.LabelDownloadSpeed.AutoSize = True
        Me.LabelDownloadSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDownloadSpeed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelDownloadSpeed.Location = New System.Drawing.Point(616, 197)
        Me.LabelDownloadSpeed.Name = "LabelDownloadSpeed"
        Me.LabelDownloadSpeed.Size = New System.Drawing.Size(11, 16)
        Me.LabelDownloadSpeed.TabIndex = 28
        Me.LabelDownloadSpeed.Text = "-"
        '
        'CheckBoxDisableReactivation
        '
        Me.CheckBoxDisableReactivation.AutoSize = True
        Me.CheckBoxDisableReactivation.Location = New System.Drawing.Point(28, 505)
        Me.CheckBoxDisableReactivation.Name = "CheckBoxDisableReactivation"
        Me.CheckBoxDisableReactivation.Size = New System.Drawing.Size(292, 17)
        Me.CheckBoxDisableReactivation.TabIndex = 29
        Me.CheckBoxDisableReactivation.Text = "Deshabilitar reactivación automática del adaptador Wi-Fi"
        Me.CheckBoxDisableReactivation.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.Download_25378
        Me.PictureBox4.Location = New System.Drawing.Point(594, 196)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(20, 18)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 30
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.connexion_internet_15638
        Me.PictureBox3.Location = New System.Drawing.Point(23, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(43, 39)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.Image = My.Resources.Resources.WM4W1
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(32, 20)
        Me.ToolStripSplitButton1.Text = "ToolStripSplitButton1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo
        Me.PictureBox1.Location = New System.Drawing.Point(608, 170)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(355, 352)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.WM4W
        Me.PictureBox2.Location = New System.Drawing.Point(833, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(153, 156)
        Me.PictureBox2.TabIndex = 21
        Me.PictureBox2.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(986, 590)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.CheckBoxDisableReactivation)
        Me.Controls.Add(Me.LabelDownloadSpeed)
        Me.Controls.Add(Me.LabelUploadSpeed)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CheckBoxStartup)
        Me.Controls.Add(Me.Porcentaje)
        Me.Controls.Add(Me.ProgressBarSignalQuality)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ButtonBrowseLogPath)
        Me.Controls.Add(Me.ButtonClearLog)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumericUpDownInterval)
        Me.Controls.Add(Me.TextBoxLogViewer)
        Me.Controls.Add(Me.ButtonSaveLogPath)
        Me.Controls.Add(Me.TextBoxLogPath)
        Me.Controls.Add(Me.LabelAdapterStatus)
        Me.Controls.Add(Me.LabelSignalQuality)
        Me.Controls.Add(Me.LabelInternetStatus)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1002, 629)
        Me.MinimumSize = New System.Drawing.Size(1002, 629)
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.Text = ":: WIFI Monitor 4 Win (WM4W)  1.1.0.0 :: - by monitor-wifi.example - @autor_ejemplo "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.NumericUpDownInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents Timer1 As Timer
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents LEstado As ToolStripStatusLabel
    Friend WithEvents LabelInternetStatus As Label
    Friend WithEvents LabelSignalQuality As Label
    Friend WithEvents LabelAdapterStatus As Label
    Friend WithEvents TextBoxLogPath As TextBox
    Friend WithEvents ButtonSaveLogPath As Button
    Friend WithEvents TextBoxLogViewer As TextBox
    Friend WithEvents NumericUpDownInterval As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBoxPing1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxPing2 As TextBox
    Friend WithEvents TextBoxPing3 As TextBox
    Friend WithEvents TextBoxPing4 As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents ButtonClearLog As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ButtonBrowseLogPath As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents ToolStripSplitButton1 As ToolStripSplitButton
    Friend WithEvents ProgressBarSignalQuality As ProgressBar
    Friend WithEvents Porcentaje As Label
    Friend WithEvents CheckBoxStartup As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents LabelUploadSpeed As Label
    Friend WithEvents LabelDownloadSpeed As Label
    Friend WithEvents CheckBoxDisableReactivation As CheckBox
    Friend WithEvents PictureBox4 As PictureBox
End Class
