Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Public Class Form1
    Private listener As TcpListener
    Private serverIp As String = "127.0.0.1"
    Private port As Integer = 8080
    Private saveToFile As Boolean = False
    Private timeoutMilliseconds As Integer = 20000
    Private logFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "PalAndroidToWIN", "Log_Codigos.txt")
    Private configFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "PalAndroidToWIN", "config.txt")

    Private Declare Sub keybd_event Lib "user32.dll" (bVk As Byte, bScan As Byte, dwFlags As UInteger, dwExtraInfo As UInteger)
    Private Const VK_CONTROL As Byte = &H11
    Private Const VK_V As Byte = &H56
    Private Const KEYEVENTF_KEYDOWN As UInteger = &H0
    Private Const KEYEVENTF_KEYUP As UInteger = &H2

    Private appRunning As Boolean = True
    Private addEnterToClipboard As Boolean = False ' Variable para incluir ENTER al final cuando se escanea

    Private Sub btnStopListening_Click(sender As Object, e As EventArgs) Handles btnStopListening.Click
        Try
            If listener IsNot Nothing Then
                AppendDebug("Servidor detenido.")
                appRunning = False ' Detén la aplicación
                listener.Stop()    ' Detén el servidor
                listener = Nothing ' Libera la referencia
            Else
                AppendDebug("El servidor ya estaba detenido.")
            End If
            PictureBox2.Visible = False
            Barrancar.Text = "Arrancar"
            LEstado.Text = "Estado > El servidor está detenido."
        Catch ex As Exception
            MessageBox.Show($"Error al detener el servidor: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadConfig() ' Cargar configuración al iniciar
            txtDebug.Focus() ' Poner el foco en txtDebug al iniciar el formulario
            ConfigureNotifyIconEvents() ' Configura eventos y menú contextual
        Catch ex As Exception

        End Try
    End Sub

    Private Sub StartServer()
        Dim ip As IPAddress = IPAddress.Parse(serverIp)
        Dim newListener As New TcpListener(ip, port)
        newListener.Start() ' si falla, el servidor que ya escuchaba sigue con su listener
        listener = newListener
        appRunning = True
        ListenForConnections()
    End Sub

    Private Async Sub ListenForConnections()
        While appRunning
            Dim client As TcpClient = Nothing
            Try
                client = Await listener.AcceptTcpClientAsync()
                If Not appRunning Then Exit While
                AppendDebug("Conexión recibida." & Environment.NewLine)
                client.ReceiveTimeout = timeoutMilliseconds
                client.SendTimeout = timeoutMilliseconds
                Dim stream As NetworkStream = client.GetStream()
                Dim buffer(1024) As Byte
                Dim received As New MemoryStream()
                Dim request As String = ""
                Dim bytesRead As Integer
                Dim bodyLength As Match
                Do ' lee hasta tener las cabeceras y todo el cuerpo que anuncia Content-Length
                    bytesRead = Await stream.ReadAsync(buffer, 0, buffer.Length)
                    If Not appRunning Then Exit While
                    received.Write(buffer, 0, bytesRead)
                    request = Encoding.UTF8.GetString(received.ToArray())
                    bodyLength = Regex.Match(request, "^Content-Length:\s*(\d+)", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                Loop Until bytesRead = 0 OrElse (request.Contains(vbCrLf & vbCrLf) AndAlso
                    received.Length - request.IndexOf(vbCrLf & vbCrLf) - 4 >= If(bodyLength.Success, CInt(bodyLength.Groups(1).Value), 0))
                Dim bodyStart As Integer = request.IndexOf(vbCrLf & vbCrLf) + 4
                If bodyStart > 3 And bodyStart < request.Length Then
                    Dim scannedCode As String = request.Substring(bodyStart).Trim()
                    AppendDebug($"Código escaneado: {scannedCode}")
                    If IsQRCode(scannedCode) Then
                        GenerateQRCode(scannedCode)
                    Else
                        GenerateBarcode(scannedCode)
                    End If
                    If addEnterToClipboard Then scannedCode &= Environment.NewLine
                    Clipboard.SetText(scannedCode)
                    SendCtrlV()
                    If chkSaveToFile.Checked Then SaveCodeToFile(scannedCode)
                    Dim response As String = "HTTP/1.1 200 OK" & vbCrLf &
                        "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                        "Content-Length: 18" & vbCrLf &
                        "Connection: close" & vbCrLf & vbCrLf &
                        "Datos recibidos OK"
                    Dim responseBytes As Byte() = Encoding.UTF8.GetBytes(response)
                    Await stream.WriteAsync(responseBytes, 0, responseBytes.Length)
                Else
                    AppendDebug("No se encontró el código escaneado.")
                End If
            Catch ex As Exception
                If appRunning Then AppendDebug($"Error: {ex.Message}")
            Finally
                client?.Close()
            End Try
        End While
    End Sub

    Private Sub SimulateEnterKey()
        keybd_event(13, 0, KEYEVENTF_KEYDOWN, 0)
        keybd_event(13, 0, KEYEVENTF_KEYUP, 0)
    End Sub

    Private Sub AppendDebug(message As String)
        ' Evita acceder a controles si la aplicación está cerrándose
        If appRunning Then
            txtDebug.AppendText(message & Environment.NewLine)
        End If
    End Sub

    Private Sub ConfigureNotifyIconEvents()
        ' Suscripción al evento DoubleClick del NotifyIcon
        AddHandler NotifyIcon1.DoubleClick, AddressOf RestoreFromTray

        ' Crear un menú contextual para el NotifyIcon
        Dim contextMenu As New ContextMenuStrip()
        Dim restoreItem As New ToolStripMenuItem("Abrir", Nothing, AddressOf RestoreFromTray)
        Dim exitItem As New ToolStripMenuItem("Salir", Nothing, AddressOf ExitApplication)

        ' Agregar los ítems al menú contextual
        contextMenu.Items.Add(restoreItem)
        contextMenu.Items.Add(exitItem)

        ' Asignar el menú contextual al NotifyIcon
        NotifyIcon1.ContextMenuStrip = contextMenu
    End Sub

    Private Sub RestoreFromTray(sender As Object, e As EventArgs)
        ' Restaurar el formulario y ponerlo en primer plano
        Me.ShowInTaskbar = True
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
        txtDebug.Focus() ' Poner el foco en el cuadro de texto
    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            ' Minimizar a la bandeja del sistema
            Me.ShowInTaskbar = False
            Me.Visible = False
        End If
    End Sub

    Private Sub ExitApplication(sender As Object, e As EventArgs)
        ' Cierra la aplicación manualmente
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Detén el servidor antes de cerrar
        appRunning = False
        listener?.Stop()
        NotifyIcon1.Dispose()
    End Sub

    Private Sub SaveCodeToFile(scannedCode As String)
        Try
            Dim log As String = $"{DateTime.Now:yyyy-MM-dd HH:mm:ss}|{scannedCode}"
            File.AppendAllText(logFilePath, log & Environment.NewLine)
            AppendDebug($"Código guardado en archivo: {log}")
        Catch ex As Exception
            If appRunning Then
                AppendDebug($"Error al guardar en archivo: {ex.Message}")
            End If
        End Try
    End Sub

    <DllImport("user32.dll")>
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    Private Sub SendCtrlV()
        Dim hwnd As IntPtr = GetForegroundWindow()

        If hwnd <> IntPtr.Zero Then
            SetForegroundWindow(hwnd)
            Thread.Sleep(100)

            keybd_event(VK_CONTROL, 0, KEYEVENTF_KEYDOWN, 0)
            keybd_event(VK_V, 0, KEYEVENTF_KEYDOWN, 0)
            keybd_event(VK_V, 0, KEYEVENTF_KEYUP, 0)
            keybd_event(VK_CONTROL, 0, KEYEVENTF_KEYUP, 0)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim url As String = "https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=YOUR_PAYPAL_BUSINESS_ID&lc=ES&item_name=Mejora%20de%20RememberME&currency_code=EUR&bn=PP-DonationsBF%3abtn_donateCC_LG%2egif%3aNonHosted"
        Try
            Process.Start(url)
        Catch ex As Exception
            MessageBox.Show("No se pudo abrir el enlace. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub Barrancar_Click(sender As Object, e As EventArgs) Handles Barrancar.Click
        Try
            serverIp = txtIPAddress.Text
            port = CInt(txtPort.Text)
            StartServer()
            Barrancar.Text = "Escuchando"
            btnStopListening.Enabled = True
            PictureBox2.Visible = True
            LEstado.Text = "Estado > Se encuentra escuchando, sitúe el cursor donde desee dejar el dato."
            txtDebug.AppendText($"Servidor iniciado en {serverIp}:{port}{Environment.NewLine}")
        Catch ex As Exception
            MessageBox.Show($"Error al iniciar el servidor: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GenerateBarcode(text As String)
        Try
            Dim writer As New ZXing.BarcodeWriter()
            writer.Format = ZXing.BarcodeFormat.CODE_128

            writer.Options = New ZXing.Common.EncodingOptions With {
            .Height = 100,
            .Width = 300
        }

            PictureBoxCodigo.Image = writer.Write(text)
        Catch ex As Exception
            MessageBox.Show($"Error generando el código de barras: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GenerateQRCode(text As String)
        Try
            Dim writer As New ZXing.BarcodeWriter
            writer.Format = ZXing.BarcodeFormat.QR_CODE
            writer.Options = New ZXing.Common.EncodingOptions With {
            .Height = 300,
            .Width = 300
        }
            PictureBoxCodigo.Image = writer.Write(text)
        Catch ex As Exception
            MessageBox.Show($"Error generando el código QR: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Function IsQRCode(content As String) As Boolean
        ' QR: URLs, mucho texto o estructuras complejas
        If content.Contains("http://") OrElse content.Contains("https://") Then
            Return True
        ElseIf content.Length > 15 OrElse content.Contains("{") Then
            Return True
        Else
            Return False ' Fallback para códigos cortos
        End If
    End Function

    Private Sub SaveConfig()
        Try
            ' Asegúrate de que el directorio exista
            Dim configFolder As String = Path.GetDirectoryName(configFilePath)
            If Not Directory.Exists(configFolder) Then
                Directory.CreateDirectory(configFolder)
            End If

            ' Crea o reescribe el archivo de configuración
            Dim configLines As New List(Of String) From {
            $"ServerIp={txtIPAddress.Text}",
            $"Port={txtPort.Text}",
            $"SaveToFile={chkSaveToFile.Checked}",
            $"AddEnterToClipboard={chkAddEnter.Checked}"
        }
            File.WriteAllLines(configFilePath, configLines)
        Catch ex As Exception
            MessageBox.Show($"Error al guardar configuración: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub LoadConfig()
        Try
            ' Verifica si el archivo existe
            If File.Exists(configFilePath) Then
                Dim configLines As String() = File.ReadAllLines(configFilePath)

                For Each line As String In configLines
                    Dim parts As String() = line.Split("="c) ' Separa la clave y el valor
                    If parts.Length = 2 Then
                        Select Case parts(0).Trim()
                            Case "ServerIp"
                                serverIp = parts(1).Trim()
                                txtIPAddress.Text = serverIp
                            Case "Port"
                                port = Integer.Parse(parts(1).Trim())
                                txtPort.Text = CStr(port)
                            Case "SaveToFile"
                                saveToFile = Boolean.Parse(parts(1).Trim())
                                If saveToFile Then
                                    chkSaveToFile.Checked = True
                                Else
                                    chkSaveToFile.Checked = False
                                End If
                            Case "AddEnterToClipboard"
                                addEnterToClipboard = Boolean.Parse(parts(1).Trim())
                                If addEnterToClipboard Then
                                    chkAddEnter.Checked = True
                                Else
                                    chkAddEnter.Checked = False
                                End If
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show($"Error al cargar configuración: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chkSaveToFile_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveToFile.CheckedChanged
        saveToFile = chkSaveToFile.Checked
        SaveConfig()
    End Sub

    Private Sub chkAddEnter_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddEnter.CheckedChanged
        addEnterToClipboard = chkAddEnter.Checked
        SaveConfig()
    End Sub

    Private Sub txtIPAddress_TextChanged(sender As Object, e As EventArgs) Handles txtIPAddress.TextChanged
        SaveConfig()
    End Sub

    Private Sub txtPort_TextChanged(sender As Object, e As EventArgs) Handles txtPort.TextChanged
        SaveConfig()
    End Sub


    Private Sub btnOpenLog_Click(sender As Object, e As EventArgs) Handles btnOpenLog.Click
        Try
            If File.Exists(logFilePath) Then
                ' Abrir el archivo con el Bloc de notas
                Process.Start("notepad.exe", logFilePath)
            Else
                MessageBox.Show("El archivo Log_Codigos.txt no existe.", "Archivo no encontrado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show($"Error al intentar abrir el archivo: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnViewOptions_Click(sender As Object, e As EventArgs) Handles btnViewOptions.Click
        Try
            Dim optionsMessage As String =
            "Configuraciones actuales:" & Environment.NewLine &
            "-----------------------------------" & Environment.NewLine &
            $"Dirección IP: {serverIp}" & Environment.NewLine &
            $"Puerto: {port}" & Environment.NewLine &
            $"Guardar en archivo: {saveToFile}" & Environment.NewLine &
            $"Agregar Enter al portapapeles: {addEnterToClipboard}" & Environment.NewLine &
            $"Ruta del archivo Log: {logFilePath}" & Environment.NewLine &
            $"Ruta del archivo Config: {configFilePath}"

            MessageBox.Show(optionsMessage, "Opciones actuales", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show($"Error al mostrar las opciones: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictureBoxCodigo_Click(sender As Object, e As EventArgs) Handles PictureBoxCodigo.Click

    End Sub
End Class
