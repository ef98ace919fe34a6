' Lo que las pruebas necesitan para usar Form1 como un usuario: un hilo de interfaz propio, esperar
' bombeando mensajes, enviar un escaneo por HTTP y contestar los cuadros de mensaje.
Friend Module Ui
    Friend ReadOnly DataFolder As String
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)

    Sub New()
        ' config.txt y Log_Codigos.txt quedan fuera de la carpeta real del usuario.
        Dim home As String = Path.Combine(Path.GetTempPath(), "PalLectorBarrayQR.Tests")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", home)
        DataFolder = Path.Combine(home, "PalAndroidToWIN")
        ' Un solo hilo de interfaz para todas las pruebas, como el del programa: las ventanas y el
        ' portapapeles de Mono quedan ligados al hilo que los crea.
        Dim uiThread As New Thread(
            Sub()
                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                For Each item As Action In Work.GetConsumingEnumerable()
                    item()
                Next
            End Sub) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
    End Sub

    ' Corre la prueba en el hilo de interfaz, con una carpeta de datos vacía y un Form1 abierto.
    Friend Sub WithForm(test As Action(Of Form1), Optional config As String = Nothing, Optional show As Boolean = True)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(
                Sub()
                    Try
                        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
                        Directory.CreateDirectory(DataFolder)
                        If config IsNot Nothing Then File.WriteAllText(Path.Combine(DataFolder, "config.txt"), config)
                        Using form As New Form1()
                            If show Then form.Show()
                            Try
                                test(form)
                            Finally
                                If Not form.IsDisposed Then form.Close()
                            End Try
                        End Using
                    Catch ex As Exception
                        failure = ex
                    Finally
                        done.Set()
                    End Try
                End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Friend Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ' Envía el código como lo hace la aplicación del móvil y devuelve la respuesta del servidor;
    ' con pauseBeforeBody, las cabeceras y el cuerpo llegan en dos envíos.
    Friend Function Post(port As Integer, code As String, Optional pauseBeforeBody As Boolean = False) As String
        Dim reply As Task(Of String) = Task.Run(
            Function()
                Using client As New TcpClient("127.0.0.1", port)
                    Dim headers As Byte() = Encoding.UTF8.GetBytes(
                        $"POST / HTTP/1.1{vbCrLf}Host: 127.0.0.1{vbCrLf}Content-Length: {Encoding.UTF8.GetByteCount(code)}{vbCrLf}{vbCrLf}")
                    Dim body As Byte() = Encoding.UTF8.GetBytes(code)
                    client.GetStream().Write(headers, 0, headers.Length)
                    If pauseBeforeBody Then Thread.Sleep(300)
                    client.GetStream().Write(body, 0, body.Length)
                    Return New StreamReader(client.GetStream()).ReadToEnd()
                End Using
            End Function)
        Assert.True(WaitFor(Function() reply.IsCompleted), "el servidor no contestó")
        Return reply.Result
    End Function

    Friend Function Refused(port As Integer) As Boolean
        Try
            Using client As New TcpClient("127.0.0.1", port)
            End Using
            Return False
        Catch ex As SocketException
            Return True
        End Try
    End Function

    ' Hace la acción, cierra el cuadro de mensaje que abra y devuelve su título y su texto ("" si no abrió ninguno).
    Friend Function BoxShownBy(action As Action) As String
        Dim seen As String = ""
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms
                        If TypeOf box IsNot Form1 Then
                            seen = box.Text & vbLf & box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                            box.Close()
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            action()
            WaitFor(Function() seen <> "", 1)
        End Using
        Return seen
    End Function
End Module
