' Una prueba por cada trabajo de Form1, con sus caminos de error.
Public Class JobsTests

    ''' <summary>
    ''' Fills the address and port boxes and clicks the start button. It is used wherever a test
    ''' needs the form to be listening before it posts scans.
    ''' </summary>
    Private Shared Sub Listen(form As Form1, port As Integer)
        form.txtIPAddress.Text = "127.0.0.1"
        form.txtPort.Text = CStr(port)
        form.Barrancar.PerformClick()
    End Sub

    ''' <summary>
    ''' Log path inside DataFolder, which WithForm deletes and recreates before every test, so the
    ''' file starts absent in each test.
    ''' </summary>
    Private Shared Function LogFile() As String
        Return Path.Combine(DataFolder, "Log_Codigos.txt")
    End Function

    <Fact>
    Public Sub Job1_StartShowsImagesSettingsAndTrayMenu()
        ' The config written before the form opens sets both checkboxes to True, and the
        ' assertions expect the controls to show those values. The tray menu must hold exactly two
        ' items, in the order Abrir then Salir.
        WithForm(
            Sub(form)
                Assert.NotNull(form.Icon)
                Assert.NotNull(form.NotifyIcon1.Icon)
                Assert.NotNull(form.PictureBox1.Image)
                Assert.NotNull(form.PictureBox2.Image)
                Assert.Equal("127.0.0.1", form.txtIPAddress.Text)
                Assert.Equal("18081", form.txtPort.Text)
                Assert.True(form.chkSaveToFile.Checked)
                Assert.True(form.chkAddEnter.Checked)
                Assert.Equal({"Abrir", "Salir"}, form.NotifyIcon1.ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(item) item.Text))
            End Sub, config:="ServerIp=127.0.0.1" & vbLf & "Port=18081" & vbLf & "SaveToFile=True" & vbLf & "AddEnterToClipboard=True")
    End Sub

    <Fact>
    Public Sub Job2_StartListening()
        WithForm(
            Sub(form)
                ' Each test listens on its own port from 18081 upward, so a socket left open by
                ' one test cannot collide with the next.
                Listen(form, 18082)
                Assert.Contains("Servidor iniciado en 127.0.0.1:18082", form.txtDebug.Text)
                Assert.Equal("Escuchando", form.Barrancar.Text)
                Assert.True(form.btnStopListening.Enabled)
                Assert.True(form.PictureBox2.Visible)
                Assert.StartsWith("Estado > Se encuentra escuchando", form.LEstado.Text)
                ' Clicking start a second time while the port is taken may raise a box, and
                ' BoxShownBy closes it. The next assertion only checks that the first listener
                ' survived.
                BoxShownBy(AddressOf form.Barrancar.PerformClick) ' otra vez, con el puerto ya en uso
                ' Refused is True only when connecting throws SocketException, so False here means
                ' the port still accepts connections.
                Assert.False(Refused(18082))
                form.btnStopListening.PerformClick()
                Assert.True(Refused(18082))
            End Sub)
    End Sub

    <Fact>
    Public Sub Job2_NonNumericPortStartsNothing()
        WithForm(
            Sub(form)
                form.txtIPAddress.Text = "127.0.0.1"
                form.txtPort.Text = "80a"
                ' "80a" is not a number, so the click raises a box and the button, stop state and
                ' debug log must stay untouched.
                BoxShownBy(AddressOf form.Barrancar.PerformClick)
                Assert.Equal("COMENZAR", form.Barrancar.Text)
                Assert.False(form.btnStopListening.Enabled)
                Assert.Equal("", form.txtDebug.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job3_ReceiveScan_ShortCodeIsBarcode_UrlLongTextOrBraceIsQR()
        WithForm(
            Sub(form)
                Listen(form, 18083)
                Assert.EndsWith("Datos recibidos OK", Post(18083, "ABC123"))
                Assert.Contains("Conexión recibida.", form.txtDebug.Text)
                Assert.Contains("Código escaneado: ABC123", form.txtDebug.Text)
                ' A 300x100 image marks a barcode, and 300x300 marks a QR. The short alphanumeric
                ' "ABC123" must give the barcode size.
                Assert.Equal(New Size(300, 100), form.PictureBoxCodigo.Image.Size)
                Assert.Equal("ABC123", Clipboard.GetText())
                ' With pauseBeforeBody, the headers and the body arrive about 300 ms apart. The
                ' server must still read the body from a later receive.
                Assert.EndsWith("Datos recibidos OK", Post(18083, "SPLIT1", pauseBeforeBody:=True))
                Assert.Contains("Código escaneado: SPLIT1", form.txtDebug.Text)
                ' These three inputs must each give the QR size: a URL, a 16-character digit
                ' string counted as long text, and text starting with a brace.
                For Each qrCode As String In {"http://a.b", "1234567890123456", "{1}"}
                    Post(18083, qrCode)
                    Assert.Equal(New Size(300, 300), form.PictureBoxCodigo.Image.Size)
                Next
                ' An empty body must get an empty reply, with the missing-code message in the log.
                Assert.Equal("", Post(18083, ""))
                Assert.Contains("No se encontró el código escaneado.", form.txtDebug.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job4_IncludeEnter()
        WithForm(
            Sub(form)
                form.chkAddEnter.Checked = True
                Listen(form, 18084)
                Post(18084, "ABC123")
                ' With the option checked, the clipboard holds the code followed by the platform
                ' newline.
                Assert.Equal("ABC123" & Environment.NewLine, Clipboard.GetText())
            End Sub)
    End Sub

    <Fact>
    Public Sub Job5_SaveReadingsToDisk()
        WithForm(
            Sub(form)
                form.chkSaveToFile.Checked = True
                Listen(form, 18085)
                Post(18085, "ABC123")
                Post(18085, "XYZ")
                ' The log file starts absent, so two posts must produce exactly two lines.
                Dim lines As String() = File.ReadAllLines(LogFile())
                Assert.Equal(2, lines.Length)
                ' Each line is a yyyy-MM-dd HH:mm:ss timestamp, a pipe, then the code. lines(1) is
                ' the second post.
                Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\|XYZ$", lines(1))
                Assert.Contains("Código guardado en archivo: " & lines(1), form.txtDebug.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job6_ViewSavedCodes()
        WithForm(
            Sub(form)
                ' BoxShownBy returns the title and text joined by vbLf. Here it is the not-found
                ' box, because the fresh folder has no log.
                Assert.Equal("Archivo no encontrado" & vbLf & "El archivo Log_Codigos.txt no existe.", BoxShownBy(AddressOf form.btnOpenLog.PerformClick))
                File.WriteAllText(LogFile(), "2026-01-01 10:00:00|ABC123" & Environment.NewLine)
                ' Once the file exists, no message box may appear within BoxShownBy's one-second
                ' wait, so the result is "".
                Assert.Equal("", BoxShownBy(AddressOf form.btnOpenLog.PerformClick))
            End Sub)
    End Sub

    <Fact>
    Public Sub Job7_StopThenStartAgain()
        WithForm(
            Sub(form)
                Listen(form, 18087)
                form.btnStopListening.PerformClick()
                Assert.True(Refused(18087))
                Assert.Contains("Servidor detenido.", form.txtDebug.Text)
                Assert.Equal("Arrancar", form.Barrancar.Text)
                Assert.Equal("Estado > El servidor está detenido.", form.LEstado.Text)
                ' The condition is always false, so this only pumps messages for about one second
                ' and its result is ignored.
                WaitFor(Function() False, 1) ' como un usuario, el formulario atiende la parada antes de arrancar
                form.Barrancar.PerformClick()
                Assert.EndsWith("Datos recibidos OK", Post(18087, "ABC123"))
                Assert.Contains("Código escaneado: ABC123", form.txtDebug.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job8_SettingsAreSavedAtOnceAndReadBack()
        WithForm(
            Sub(form)
                form.txtIPAddress.Text = "127.0.0.1"
                form.txtPort.Text = "18088"
                form.chkSaveToFile.Checked = True
                ' Changing the controls must rewrite config.txt at once, with the keys in this
                ' order. AddEnterToClipboard stays False because no config was supplied.
                Assert.Equal({"ServerIp=127.0.0.1", "Port=18088", "SaveToFile=True", "AddEnterToClipboard=False"},
                             File.ReadAllLines(Path.Combine(DataFolder, "config.txt")))
                ' A second form reads the same DataFolder, which proves the values survive a
                ' restart.
                Using again As New Form1()
                    again.Show()
                    Assert.Equal("18088", again.txtPort.Text)
                    Assert.True(again.chkSaveToFile.Checked)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Job8_MalformedSettingGivesLoadError()
        WithForm(
            Sub(form)
                ' With show:=False, the load happens inside Show, so BoxShownBy catches the error
                ' box raised by the unparsable port.
                Assert.StartsWith("Error" & vbLf & "Error al cargar configuración", BoxShownBy(AddressOf form.Show))
            End Sub, config:="Port=abc", show:=False)
    End Sub

    <Fact>
    Public Sub Job9_ViewOptions()
        WithForm(
            Sub(form)
                Dim box As String = BoxShownBy(AddressOf form.btnViewOptions.PerformClick)
                Assert.StartsWith("Opciones actuales" & vbLf, box)
                For Each part As String In {"Dirección IP: 127.0.0.1", "Puerto: 18089", "Guardar en archivo: True",
                                            "Agregar Enter al portapapeles: False", "Ruta del archivo Log: " & LogFile(),
                                            "Ruta del archivo Config: " & Path.Combine(DataFolder, "config.txt")}
                    Assert.Contains(part, box)
                Next
            End Sub, config:="ServerIp=127.0.0.1" & vbLf & "Port=18089" & vbLf & "SaveToFile=True")
    End Sub

    <Fact>
    Public Sub Job10_MinimizeToTrayAndRestore()
        WithForm(
            Sub(form)
                form.WindowState = FormWindowState.Minimized
                ' Hiding after a minimize is not immediate, so WaitFor polls while pumping
                ' messages.
                Assert.True(WaitFor(Function() Not form.Visible))
                Assert.False(form.ShowInTaskbar)
                ' Item 0 is Abrir, as Job1 asserts.
                form.NotifyIcon1.ContextMenuStrip.Items(0).PerformClick()
                Assert.True(form.Visible)
                Assert.True(WaitFor(Function() form.WindowState = FormWindowState.Normal))
            End Sub)
    End Sub

    <Fact>
    Public Sub Job11_ExitStopsServerClosesWindowAndRemovesTrayIcon()
        WithForm(
            Sub(form)
                Dim trayIconGone As Boolean = False
                ' Disposing the tray icon is the only sign the test has that the icon was removed.
                AddHandler form.NotifyIcon1.Disposed, Sub() trayIconGone = True
                ' The Shown handler runs inside Application.Run. It starts listening and then
                ' clicks Salir, item 1, to exercise exit while the server is live.
                AddHandler form.Shown,
                    Sub()
                        Listen(form, 18091)
                        form.NotifyIcon1.ContextMenuStrip.Items(1).PerformClick()
                    End Sub
                ' WithForm's Finally then sees IsDisposed and skips Close.
                Application.Run(form) ' como el programa: vuelve cuando se cierra el formulario principal
                Assert.True(form.IsDisposed)
                Assert.True(trayIconGone)
                ' Exiting must have released the listening port.
                Assert.True(Refused(18091))
            End Sub, show:=False)
    End Sub
End Class
