Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json

' Abre Form1 como lo hace el programa (su propio hilo STA con bucle de mensajes), con un config.json
' de prueba en una carpeta temporal que hace de LocalApplicationData.
Public Class Programa
    Implements IDisposable

    ''' <summary>
    ''' A test folder under the temp path serves as the data home. Every test that writes a config
    ''' deletes and recreates it.
    ''' </summary>
    Public Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "WM4W.Tests")
    Public ReadOnly Form As Form1
    Public ReadOnly Hilo As Thread

    Public Sub New(Optional pingAddresses As String() = Nothing, Optional disableReactivation As Boolean = False,
                   Optional escribirConfig As Boolean = True)
        ' This is set before the form starts, so its LocalApplicationData resolves to Carpeta and
        ' it reads Carpeta/WM4W/config.json.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Carpeta)
        If escribirConfig Then
            ' Deleting the whole folder also removes the previous test's log, so each test starts
            ' with no log file.
            If Directory.Exists(Carpeta) Then Directory.Delete(Carpeta, True)
            Directory.CreateDirectory(Path.Combine(Carpeta, "WM4W"))
            ' The config uses a 60000 ms interval and four loopback addresses, unless the test
            ' passes its own list.
            File.WriteAllText(Path.Combine(Carpeta, "WM4W", "config.json"), JsonConvert.SerializeObject(New Dictionary(Of String, Object) From {
                {"logFilePath", LogPath},
                {"supervisionInterval", 60000},
                {"pingAddresses", If(pingAddresses, {"127.0.0.1", "127.0.0.2", "127.0.0.3", "127.0.0.4"})},
                {"disableReactivation", disableReactivation}}))
        End If
        ' The Load handler sets this event, so the constructor returns only after the form has
        ' loaded on its own thread.
        Dim cargado As New ManualResetEventSlim()
        Dim nuevo As Form1 = Nothing
        Hilo = New Thread(Sub()
                              nuevo = New Form1()
                              ' The handler is added after construction but before Run, because
                              ' Load is raised once Run shows the form.
                              AddHandler nuevo.Load, Sub() cargado.Set()
                              Application.Run(nuevo)
                          End Sub)
        ' Windows Forms needs an STA thread for its modal dialogs, such as the folder browser.
        Hilo.SetApartmentState(ApartmentState.STA)
        ' A background thread cannot keep the test process alive if the form never closes.
        Hilo.IsBackground = True
        Hilo.Start()
        Assert.True(cargado.Wait(30000), "Form1 no se cargó")
        ' Form is assigned only after the wait, once the thread has set nuevo.
        Form = nuevo
    End Sub

    Public Shared ReadOnly Property LogPath As String
        Get
            Return Path.Combine(Carpeta, "logs", "WiFiLog.txt")
        End Get
    End Property

    ' Ejecuta en el hilo de Form1
    Public Function EnUI(Of T)(funcion As Func(Of T)) As T
        ' BeginInvoke with a bounded wait is used instead of Invoke, so a blocked form thread
        ' fails the test after 30 s rather than hanging it.
        Dim resultado As IAsyncResult = Form.BeginInvoke(funcion)
        Assert.True(resultado.AsyncWaitHandle.WaitOne(30000), "Form1 no responde")
        Return CType(Form.EndInvoke(resultado), T)
    End Function

    Public Sub EnUI(accion As Action)
        EnUI(Function()
                 accion()
                 Return True
             End Function)
    End Sub

    ' Llama a un manejador o método privado de Form1 en su hilo
    Public Function Llamar(nombre As String, ParamArray args As Object()) As Object
        ' Only non-public instance methods are searched. An unknown name yields Nothing, and the
        ' Invoke on the form thread then fails.
        Dim metodo As MethodInfo = GetType(Form1).GetMethod(nombre, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return EnUI(Function() metodo.Invoke(Form, args))
    End Function

    ' Un tick del temporizador, esperando a que termine su comprobación en segundo plano
    Public Sub Tick()
        ' The download label is the completion signal. It is cleared here, and the wait ends once
        ' the background check writes it again.
        EnUI(Sub() Form.LabelDownloadSpeed.Text = "")
        Llamar("Timer1_Tick", Form.Timer1, EventArgs.Empty)
        Esperar(Function() EnUI(Function() Form.LabelDownloadSpeed.Text) <> "")
    End Sub

    Public Shared Sub Esperar(condicion As Func(Of Boolean))
        Dim limite As DateTime = DateTime.Now.AddSeconds(30)
        ' The condition is checked before the deadline, so one that is already true returns
        ' without sleeping. Otherwise it is polled every 50 ms for up to 30 s.
        While Not condicion()
            Assert.True(DateTime.Now < limite, "Tiempo de espera agotado")
            Thread.Sleep(50)
        End While
    End Sub

    ' Hace en el hilo de Form1 algo que abre un diálogo modal, que se acepta tras pasar por antes.
    ' Devuelve el título del diálogo.
    Public Function PulsarConDialogo(accion As Action, Optional antes As Action(Of Form) = Nothing) As String
        Dim titulo As String = Nothing
        EnUI(Sub()
                 ' The timer is created before accion because accion blocks inside the dialog's
                 ' modal loop. This UI-thread timer still ticks there and finds the dialog.
                 Dim cierre As New System.Windows.Forms.Timer() With {.Interval = 200}
                 AddHandler cierre.Tick, Sub()
                                             For Each abierto As Form In Application.OpenForms
                                                 ' Any open form other than Form1 is taken as the
                                                 ' dialog. The timer stops at once, so the dialog is
                                                 ' handled only once.
                                                 If abierto IsNot Form Then
                                                     cierre.Stop()
                                                     titulo = abierto.Text
                                                     antes?.Invoke(abierto)
                                                     ' The dialog must have an AcceptButton. Clicking it
                                                     ' closes the dialog and lets accion return.
                                                     abierto.AcceptButton.PerformClick()
                                                     Exit For
                                                 End If
                                             Next
                                         End Sub
                 cierre.Start()
                 accion()
                 cierre.Dispose()
             End Sub)
        ' The title is Nothing if no dialog opened while accion ran.
        Return titulo
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Close is skipped when the thread has already ended, as after Salir. Closing the main
        ' form ends Application.Run, which lets Join return.
        If Hilo.IsAlive Then EnUI(Sub() Form.Close())
        Hilo.Join(10000)
    End Sub
End Class
