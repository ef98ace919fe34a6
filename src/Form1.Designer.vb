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
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.txtDebug = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.LEstado = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSaveToFile = New System.Windows.Forms.CheckBox()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Barrancar = New System.Windows.Forms.Button()
        Me.PictureBoxCodigo = New System.Windows.Forms.PictureBox()
        Me.chkAddEnter = New System.Windows.Forms.CheckBox()
        Me.btnOpenLog = New System.Windows.Forms.Button()
        Me.btnViewOptions = New System.Windows.Forms.Button()
        Me.btnStopListening = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPAddress.Location = New System.Drawing.Point(120, 12)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(159, 26)
        Me.txtIPAddress.TabIndex = 0
        '
        'txtPort
        '
        Me.txtPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.Location = New System.Drawing.Point(120, 49)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(80, 26)
        Me.txtPort.TabIndex = 1
        '
        'txtDebug
        '
        Me.txtDebug.BackColor = System.Drawing.Color.Black
        Me.txtDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDebug.ForeColor = System.Drawing.Color.White
        Me.txtDebug.Location = New System.Drawing.Point(12, 95)
        Me.txtDebug.Multiline = True
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDebug.Size = New System.Drawing.Size(600, 431)
        Me.txtDebug.TabIndex = 2
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LEstado})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 561)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(960, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LEstado
        '
        Me.LEstado.BackColor = System.Drawing.Color.Transparent
        Me.LEstado.Name = "LEstado"
        Me.LEstado.Size = New System.Drawing.Size(534, 17)
        Me.LEstado.Text = "Estado > Pal AndroidToWin Server cargado correctamente. Pulse comenzar para empeza" &
    "r a escuchar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "IP de escucha:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(66, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Puerto:"
        '
        'chkSaveToFile
        '
        Me.chkSaveToFile.AutoSize = True
        Me.chkSaveToFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveToFile.Location = New System.Drawing.Point(422, 16)
        Me.chkSaveToFile.Name = "chkSaveToFile"
        Me.chkSaveToFile.Size = New System.Drawing.Size(206, 19)
        Me.chkSaveToFile.TabIndex = 7
        Me.chkSaveToFile.Text = "Guardar a disco las lecturas"
        Me.chkSaveToFile.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipText = "Doble clic para ver Pal Android"
        Me.NotifyIcon1.BalloonTipTitle = "Pal AndroidToWin"
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 535)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "> Sitúe el cursor en la ventana o campo donde quera dejar el dato escaneado..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.Color.Purple
        Me.Button2.Location = New System.Drawing.Point(725, 529)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(167, 23)
        Me.Button2.TabIndex = 34
        Me.Button2.Text = "Colabora, gracias"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.PalLectorBarrayQR.My.Resources.Resources.Scanner
        Me.PictureBox2.Location = New System.Drawing.Point(722, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(170, 72)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 35
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.PalLectorBarrayQR.My.Resources.Resources.Logo
        Me.PictureBox1.Location = New System.Drawing.Point(662, 268)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(298, 303)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Barrancar
        '
        Me.Barrancar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Barrancar.ForeColor = System.Drawing.Color.Purple
        Me.Barrancar.Location = New System.Drawing.Point(285, 9)
        Me.Barrancar.Name = "Barrancar"
        Me.Barrancar.Size = New System.Drawing.Size(120, 34)
        Me.Barrancar.TabIndex = 36
        Me.Barrancar.Text = "COMENZAR"
        Me.Barrancar.UseVisualStyleBackColor = True
        '
        'PictureBoxCodigo
        '
        Me.PictureBoxCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxCodigo.Location = New System.Drawing.Point(662, 106)
        Me.PictureBoxCodigo.Name = "PictureBoxCodigo"
        Me.PictureBoxCodigo.Size = New System.Drawing.Size(286, 156)
        Me.PictureBoxCodigo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCodigo.TabIndex = 37
        Me.PictureBoxCodigo.TabStop = False
        '
        'chkAddEnter
        '
        Me.chkAddEnter.AutoSize = True
        Me.chkAddEnter.Location = New System.Drawing.Point(457, 535)
        Me.chkAddEnter.Name = "chkAddEnter"
        Me.chkAddEnter.Size = New System.Drawing.Size(155, 17)
        Me.chkAddEnter.TabIndex = 40
        Me.chkAddEnter.Text = "Incluir ENTER en la lectura"
        Me.chkAddEnter.UseVisualStyleBackColor = True
        '
        'btnOpenLog
        '
        Me.btnOpenLog.Location = New System.Drawing.Point(422, 52)
        Me.btnOpenLog.Name = "btnOpenLog"
        Me.btnOpenLog.Size = New System.Drawing.Size(206, 23)
        Me.btnOpenLog.TabIndex = 41
        Me.btnOpenLog.Text = "Ver códigos y fechas guardados ..."
        Me.btnOpenLog.UseVisualStyleBackColor = True
        '
        'btnViewOptions
        '
        Me.btnViewOptions.Location = New System.Drawing.Point(204, 52)
        Me.btnViewOptions.Name = "btnViewOptions"
        Me.btnViewOptions.Size = New System.Drawing.Size(75, 23)
        Me.btnViewOptions.TabIndex = 42
        Me.btnViewOptions.Text = "Opciones"
        Me.btnViewOptions.UseVisualStyleBackColor = True
        '
        'btnStopListening
        '
        Me.btnStopListening.Enabled = False
        Me.btnStopListening.ForeColor = System.Drawing.Color.Maroon
        Me.btnStopListening.Location = New System.Drawing.Point(285, 52)
        Me.btnStopListening.Name = "btnStopListening"
        Me.btnStopListening.Size = New System.Drawing.Size(120, 23)
        Me.btnStopListening.TabIndex = 43
        Me.btnStopListening.Text = "[ ] Parar"
        Me.btnStopListening.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(960, 583)
        Me.Controls.Add(Me.btnStopListening)
        Me.Controls.Add(Me.btnViewOptions)
        Me.Controls.Add(Me.btnOpenLog)
        Me.Controls.Add(Me.chkAddEnter)
        Me.Controls.Add(Me.PictureBoxCodigo)
        Me.Controls.Add(Me.Barrancar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkSaveToFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtDebug)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.txtIPAddress)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(976, 622)
        Me.MinimumSize = New System.Drawing.Size(976, 622)
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ":: Pal AndroidToWin Server by devsite.example  -@devuser - ver 1.2 ::"
        Me.TopMost = True
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtIPAddress As TextBox
    Friend WithEvents txtPort As TextBox
    Friend WithEvents txtDebug As TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents LEstado As ToolStripStatusLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents chkSaveToFile As CheckBox
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents Label3 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Barrancar As Button
    Friend WithEvents PictureBoxCodigo As PictureBox
    Friend WithEvents chkAddEnter As CheckBox
    Friend WithEvents btnOpenLog As Button
    Friend WithEvents btnViewOptions As Button
    Friend WithEvents btnStopListening As Button
End Class
