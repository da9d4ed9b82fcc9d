Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Management
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Public Class Form1
    Dim configFilePath As String = "config.json"
    Dim logFilePath As String = "C:\logs\WiFiLog.txt"
    Dim supervisionInterval As Integer = 10000
    Dim pingAddresses As New List(Of String) From {"8.8.8.8", "1.1.1.1", "208.67.222.222", "9.9.9.9"}
    Dim userConfigPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "WM4W", "config.json")

    Dim internetStatus As String = "Desconocido"
    Dim adapterStatus As String = "Desconocido"
    Dim signalQuality As String = "Desconocido"
    ''' <summary>
    ''' -1 means no sample has been taken yet. The speed calculation in Timer1_Tick depends on this
    ''' marker.
    ''' </summary>
    Dim previousBytesSent As Long = -1
    Dim previousBytesReceived As Long = -1
    Dim Primeravez As Integer = 1
    Dim chequeoEnCurso As Boolean = False

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NotifyIcon1.Visible = True
        NotifyIcon1.Text = "WM4W > by monitor-wifi.example"
        NotifyIcon1.ContextMenuStrip = New ContextMenuStrip() 'boton derecho icono
        NotifyIcon1.ContextMenuStrip.Items.Add("Salir", Nothing, AddressOf ExitApp)


        Dim userConfigFolder As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "WM4W")
        If Not System.IO.Directory.Exists(userConfigFolder) Then
            System.IO.Directory.CreateDirectory(userConfigFolder)
        End If
        'Carga el archivo de configuración
        configFilePath = System.IO.Path.Combine(userConfigFolder, "config.json")
        ' This must run after configFilePath points to the per-user folder and before the controls
        ' are filled from the fields.
        LoadConfig()
        'Establecer valores iniciales de controles
        TextBoxLogPath.Text = logFilePath
        ' The NumericUpDown only accepts 1000–60000. A configured interval outside that range
        ' throws when assigned here.
        NumericUpDownInterval.Value = supervisionInterval
        Timer1.Interval = supervisionInterval
        'Asignar valores predeterminados a los TextBox
        TextBoxPing1.Text = pingAddresses(0)
        TextBoxPing2.Text = pingAddresses(1)
        TextBoxPing3.Text = pingAddresses(2)
        TextBoxPing4.Text = pingAddresses(3)
        'Verificar que la ruta del log es válida y que la carpeta existe
        Dim logDirectory As String = IO.Path.GetDirectoryName(logFilePath)
        ' Verificar si la carpeta existe, y si no, crearla
        If Not IO.Directory.Exists(logDirectory) Then
            ' logFilePath must include a folder. For a bare file name the directory is empty and
            ' CreateDirectory throws.
            Directory.CreateDirectory(logDirectory)
        End If
        'Cambia el comportamiento de la app
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Timer1.Start()
        'Enfocar un control fuera de la ruta del log
        TextBoxLogViewer.Focus()
        ' Reiniciar la selección del texto en el TextBox
        TextBoxLogPath.SelectionStart = 0
        TextBoxLogPath.SelectionLength = 0

        'Detecta si está configurado el inicio con Windows
        Const rutaRegistro As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        Const nombreValor As String = "WM4W"
        Try
            ' The key is opened read-only; a missing key or value leaves the box unchecked.
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(rutaRegistro, False)
            If key IsNot Nothing AndAlso key.GetValue(nombreValor) IsNot Nothing Then
                ' Setting Checked to True fires CheckedChanged, which writes the current
                ' executable path back to the Run key.
                CheckBoxStartup.Checked = True
            Else
                CheckBoxStartup.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Function GetAdapterTrafficStats() As TrafficStats
        Try
            ' Obtiene la interfaz Wi-Fi activa
            Dim adapter = NetworkInterface.GetAllNetworkInterfaces() _
            .FirstOrDefault(Function(n) n.Name = "Wi-Fi")
            If adapter IsNot Nothing Then
                ' Devuelve los bytes enviados y recibidos
                Dim stats = adapter.GetIPv4Statistics()
                ' These are cumulative IPv4 byte counters for the interface whose Name is exactly
                ' "Wi-Fi". Speeds come from the difference between two calls.
                Return New TrafficStats() With {
                    .BytesSent = stats.BytesSent,
                    .BytesReceived = stats.BytesReceived
                }
            Else
                ' -1 in both fields tells Timer1_Tick that no sample is available.
                Return New TrafficStats() With {.BytesSent = -1, .BytesReceived = -1}
            End If
        Catch ex As Exception
            LogEvent($"Error al obtener estadísticas de tráfico: {ex.Message}")
            Return New TrafficStats() With {.BytesSent = -1, .BytesReceived = -1}
        End Try
    End Function

    Private Sub CheckBoxStartup_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxStartup.CheckedChanged
        'Iniciar la aplicación con el inicio de Windows
        Dim nombreValor As String = "WM4W"
        Dim valor As String = Application.ExecutablePath
        Try
            ' This opens the key for writing. If it is missing, key is Nothing and the resulting
            ' exception is shown in the message box.
            Dim key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            If CheckBoxStartup.Checked Then 'crea la clave
                ' The value is the full path of the running executable, so Windows starts that
                ' exact file at logon.
                key.SetValue(nombreValor, valor)
                LEstado.Text = "Estado > La aplicación se cargará al iniciar Windows."
            Else
                If key.GetValue(nombreValor) IsNot Nothing Then
                    key.DeleteValue(nombreValor)
                    LEstado.Text = "Estado > La aplicación ya no se cargará al iniciar Windows"
                End If
            End If
            key.Close()
        Catch ex As Exception
            MessageBox.Show($"Error al modificar el registro: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Public Structure TrafficStats
        Public BytesSent As Long
        Public BytesReceived As Long
    End Structure


    Private Sub ButtonSaveLogPath_Click(sender As Object, e As EventArgs) Handles ButtonSaveLogPath.Click
        ' Actualizar las variables con los valores de los controles UI
        logFilePath = TextBoxLogPath.Text
        ' Crear la carpeta del log si no existe
        Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(logFilePath)))
        supervisionInterval = CInt(NumericUpDownInterval.Value)
        Timer1.Interval = supervisionInterval

        ' Guardar direcciones de ping desde los TextBox
        pingAddresses(0) = TextBoxPing1.Text
        pingAddresses(1) = TextBoxPing2.Text
        pingAddresses(2) = TextBoxPing3.Text
        pingAddresses(3) = TextBoxPing4.Text

        ' Guardar la configuración
        SaveConfig()
        MessageBox.Show("Configuración guardada correctamente.", "Configuración", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Realizar chequeos sin bloquear la UI
        ' Si el chequeo anterior aún no ha terminado, se salta este tick
        If chequeoEnCurso Then Return
        chequeoEnCurso = True
        Task.Run(Sub()
                     ' Realizar todas las operaciones de verificación en un hilo separado
                     internetStatus = CheckInternetConnection()
                     adapterStatus = CheckAdapterStatus()
                     ' The periodic check reads signal strength from netsh. The double-click
                     ' handler reads it from WMI instead, and the two values feed different
                     ' controls.
                     Dim currentSignalStrength As Integer = GetWiFiSignalStrengthNetsh()
                     Dim currentTrafficStats As TrafficStats = GetAdapterTrafficStats()

                     ' Inicializar variables para las velocidades de transferencia
                     Dim uploadSpeedMB As Double = 0.0
                     Dim downloadSpeedMB As Double = 0.0

                     ' Verificar si los datos de tráfico son válidos
                     If currentTrafficStats.BytesSent >= 0 AndAlso currentTrafficStats.BytesReceived >= 0 Then
                         ' Calcular el delta de bytes
                         If previousBytesSent >= 0 AndAlso previousBytesReceived >= 0 Then
                             Dim deltaBytesSent As Long = currentTrafficStats.BytesSent - previousBytesSent
                             Dim deltaBytesReceived As Long = currentTrafficStats.BytesReceived - previousBytesReceived

                             ' Calcular las velocidades de transferencia en MB/s
                             Dim intervalInSeconds As Double = supervisionInterval / 1000.0
                             ' Speed is bytes per second over 1024×1024 and uses the configured
                             ' interval, not the measured time between samples. For example, a
                             ' delta of 5,242,880 bytes over a 10000 ms interval gives 5,242,880 /
                             ' 10 / 1,048,576 = 0.50 MB/s.
                             uploadSpeedMB = deltaBytesSent / intervalInSeconds / (1024 * 1024)
                             downloadSpeedMB = deltaBytesReceived / intervalInSeconds / (1024 * 1024)
                         End If

                         ' Actualizar los valores anteriores con los actuales
                         previousBytesSent = currentTrafficStats.BytesSent
                         previousBytesReceived = currentTrafficStats.BytesReceived
                     End If

                     ' Actualizar la UI al finalizar
                     Me.Invoke(Sub()
                                   UpdateFormStatus() ' Actualiza el estado del formulario
                                   ' ProgressBar.Value must lie between Minimum and Maximum, which
                                   ' default to 0–100. The netsh percentage is expected in that
                                   ' range, and 0 means no reading.
                                   ProgressBarSignalQuality.Value = currentSignalStrength
                                   Porcentaje.Text = currentSignalStrength & " %"
                                   ' Mostrar los valores de subida y bajada en los controles correspondientes
                                   LabelUploadSpeed.Text = $"Subida: {uploadSpeedMB.ToString("F2")} MB/s"
                                   LabelDownloadSpeed.Text = $"Bajada: {downloadSpeedMB.ToString("F2")} MB/s"
                                   ' Llamar a la función para actualizar el contenido del log en pantalla
                                   LoadLogToTextBox()
                               End Sub)
                 End Sub).ContinueWith(Sub(tarea) chequeoEnCurso = False)
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Task.Run(Sub()
                     ' Recoger estado actual antes de actualizar la interfaz
                     Dim internetStatus As String = CheckInternetConnection()
                     Dim adapterStatus As String = CheckAdapterStatus()
                     Dim signalQuality As Integer = GetWiFiSignalStrength()

                     Me.Invoke(Sub()
                                   ' Actualizar la información en la interfaz gráfica
                                   Me.internetStatus = internetStatus
                                   Me.adapterStatus = adapterStatus
                                   ' signalQuality is only set here, from WMI, and shown in
                                   ' LabelSignalQuality.
                                   Me.signalQuality = CStr(signalQuality)

                                   ' Actualizar el estado en la interfaz de usuario
                                   UpdateFormStatus()

                                   ' Mostrar el Form
                                   Me.WindowState = FormWindowState.Normal
                                   Me.ShowInTaskbar = True
                               End Sub)
                 End Sub)
    End Sub

    Private Sub UpdateFormStatus()
        ' Mostrar la información actualizada en el formulario
        LabelInternetStatus.Text = $"Estado de Internet: {internetStatus}"
        LabelAdapterStatus.Text = $"Estado del adaptador: {adapterStatus}"
        LabelSignalQuality.Text = $"Calidad de señal: {signalQuality}"
    End Sub

    Private Function CheckInternetConnection() As String
        Try
            Using pingSender As New Ping()
                ' Addresses are tried in list order and the first successful reply wins, so the order
                ' sets priority. An address that throws, such as an empty one, is skipped.
                For Each address As String In pingAddresses
                    Try
                        ' Each Send can wait up to the Ping default timeout, so several unreachable
                        ' addresses add up to a long check.
                        Dim reply As PingReply = pingSender.Send(address) ' Se envía el ping a la IP
                        If reply.Status = IPStatus.Success Then 'si responde con tiempos se entiende
                            Return $"Conexión establecida con {address}"
                        End If
                    Catch
                        ' Ignorar el error actual y pasar a la siguiente IP
                    End Try
                Next
            End Using

            ' This point is reached only when every address failed or threw, and it logs on every
            ' such check.
            LogEvent("Sin conexión a internet (4 ips establecidas han fallado)")
            Return "Sin conexión a Internet" ' Si no hay una conexión a Internet.
        Catch ex As Exception
            Return "Sin conexión a Internet"
        End Try
    End Function

    Private Function GetWiFiSignalStrength() As Integer
        Try
            ' Conexión WMI para obtener la intensidad de la señal de redes Wi-Fi
            Dim searcher As New ManagementObjectSearcher("root\WMI", "SELECT * FROM MSNdis_80211_ReceivedSignalStrength")

            ' Obtiene los resultados
            For Each queryObj As ManagementObject In searcher.Get()
                Dim instanceName As String = queryObj("InstanceName")?.ToString()

                ' Verificar si el objeto actual corresponde a una red Wi-Fi
                If Not String.IsNullOrEmpty(instanceName) AndAlso instanceName.Contains("Wi-Fi") Then
                    ' Utiliza "Ndis80211ReceivedSignalStrength" como propiedad correcta para la intensidad
                    Dim signalStrength = queryObj("Ndis80211ReceivedSignalStrength")

                    ' Verifica si hay un valor para la intensidad de la señal
                    If signalStrength IsNot Nothing Then
                        ' para intensidades está en rango "dBm"
                        Dim signalValue As Integer = Convert.ToInt32(signalStrength)
                        ' This maps dBm to a 0–100 scale by adding 100 and clamping. For example,
                        ' -100 or lower gives 0, -55 gives 45, and 0 or above gives 100.
                        Dim signalPercentage As Integer = Math.Max(0, Math.Min(100, signalValue + 100))

                        Return signalPercentage ' Retorna intensidad en porcentaje
                    End If
                End If
            Next
        Catch ex As Exception
            Debug.WriteLine($"Error al consultar intensidad de señal: {ex.Message}")
        End Try

        Return 0 ' Intensidad no disponible
    End Function

    Private Function GetWiFiSignalStrengthNetsh() As Integer
        Try
            ' Preparar el proceso para ejecutar netsh
            Dim netshProcess As New Process()
            netshProcess.StartInfo.FileName = "netsh"
            netshProcess.StartInfo.Arguments = "wlan show interfaces"
            netshProcess.StartInfo.RedirectStandardOutput = True

            ' Cambiar a la codificación correcta para manejar caracteres especiales
            netshProcess.StartInfo.StandardOutputEncoding = Encoding.GetEncoding(850) ' Consola DOS
            netshProcess.StartInfo.UseShellExecute = False
            netshProcess.StartInfo.CreateNoWindow = True
            netshProcess.Start()

            ' Leer la salida
            Dim output As String = netshProcess.StandardOutput.ReadToEnd()
            netshProcess.WaitForExit()
            netshProcess.StandardOutput.Close()
            netshProcess.Dispose()

            Debug.WriteLine("=== SALIDA COMPLETA ===")
            Debug.WriteLine(output)

            ' Dividir en líneas
            Dim lines = output.Split({Environment.NewLine}, StringSplitOptions.None)

            Debug.WriteLine("=== LÍNEAS ENCONTRADAS ===")
            For Each line As String In lines
                Debug.WriteLine(line)

                ' Buscar la línea que contiene la señal, normalizando para caracteres especiales
                If line.Trim().ToLower().Contains("señal") OrElse line.Trim().ToLower().Contains("se¤al") Then
                    Debug.WriteLine($"Línea con señal encontrada: {line}")
                    ' Only the text after the first colon is kept. A line with no colon, or a
                    ' value that isn't a whole number, throws, and the catch below makes the
                    ' result 0.
                    Dim value As String = line.Split(":"c)(1).Trim()

                    ' Eliminar el símbolo de porcentaje si está presente
                    If value.EndsWith("%") Then
                        value = value.TrimEnd("%"c)
                    End If

                    ' Convertir el valor limpio a entero y retornar
                    Return Convert.ToInt32(value)
                End If
            Next
        Catch ex As Exception
            Debug.WriteLine($"Error al ejecutar netsh: {ex.Message}")
        End Try

        ' Si no se encuentra la intensidad de señal, retornar 0
        Debug.WriteLine("No se encontró la línea con señal.")
        Return 0
    End Function

    ' Subrutina para registrar eventos (tanto Ping como Supervisión)
    Private Sub LogEvent(message As String)
        ' Verifica si el mensaje está vacío antes de guardarlo
        If String.IsNullOrEmpty(message) Then
            Return ' Si el mensaje está vacío, no guarda nada en el log
        End If

        ' Writer and reader both lock on the current logFilePath string object. They only exclude
        ' each other while both see the same instance, and saving a new path replaces it.
        SyncLock logFilePath
            ' Bloquear acceso a logFilePath mientras escribes para evitar conflictos
            Using fileStream As New FileStream(logFilePath, FileMode.Append, FileAccess.Write, FileShare.Read)
                Using writer As New StreamWriter(fileStream)
                    writer.WriteLine($"{DateTime.Now}: {message}")
                End Using
            End Using
        End SyncLock

        ' LogEvent is called from the background check tasks, so the viewer update is marshalled
        ' to the UI thread.
        Me.Invoke(Sub()
                      AppendToLogViewer(message)
                  End Sub)
    End Sub
    ' Cargar el contenido del log en el TextBoxLogViewer
    Private Sub LoadLogToTextBox()
        Try
            If File.Exists(logFilePath) Then
                ' Abrir el archivo en modo de lectura para asegurarnos de que está en uso
                SyncLock logFilePath
                    ' ReadWrite sharing keeps this read from failing while another handle is
                    ' appending.
                    Using fileStream As New FileStream(logFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        Using reader As New StreamReader(fileStream)
                            TextBoxLogViewer.Text = reader.ReadToEnd()
                        End Using
                    End Using
                End SyncLock

                ' Desplazar automáticamente el TextBox al final
                TextBoxLogViewer.SelectionStart = TextBoxLogViewer.Text.Length
                TextBoxLogViewer.ScrollToCaret()
            End If
        Catch ex As IO.IOException
            ' Capturar la excepción y no hacer nada mientras el archivo esté bloqueado
        End Try
    End Sub

    ' Guardar configuración en archivo JSON
    Private Sub SaveConfig()
        Dim config As New Dictionary(Of String, Object) From {
            {"logFilePath", logFilePath},
            {"supervisionInterval", supervisionInterval},
            {"pingAddresses", pingAddresses},  ' Guardar las direcciones de ping
            {"disableReactivation", CheckBoxDisableReactivation.Checked} ' Guardar el estado de la casilla
        }
        ' Serializar y guardar la configuración en un archivo JSON
        IO.File.WriteAllText(configFilePath, JsonConvert.SerializeObject(config, Formatting.Indented))
    End Sub

    ' Cargar configuración desde el archivo JSON
    Private Sub LoadConfig()
        If IO.File.Exists(configFilePath) Then
            ' Deserializing into Object values gives Long for numbers and JArray for arrays, hence
            ' the conversions below. Any missing key keeps its field default.
            Dim config = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(IO.File.ReadAllText(configFilePath))

            If config.ContainsKey("logFilePath") Then
                logFilePath = CStr(config("logFilePath"))
            End If

            If config.ContainsKey("supervisionInterval") Then
                supervisionInterval = CInt(config("supervisionInterval"))
            End If
            ' Cargar las direcciones de ping si están presentes en la configuración
            If config.ContainsKey("pingAddresses") Then
                ' The list is replaced wholesale, so the saved array sets how many addresses are
                ' pinged.
                Dim jsonArray = CType(config("pingAddresses"), JArray) ' Convertir el valor a JArray
                pingAddresses = jsonArray.ToObject(Of List(Of String))() ' Convertir el JArray a List(Of String)
            End If

            If config.ContainsKey("disableReactivation") Then
                CheckBoxDisableReactivation.Checked = CBool(config("disableReactivation"))
            End If
        End If
    End Sub

    ' Función para cerrar la aplicación desde el icono
    Private Sub ExitApp(sender As Object, e As EventArgs)
        NotifyIcon1.Visible = False
        Application.Exit()
    End Sub

    ' Función para verificar si el evento es un problema
    Private Function IsProblematicEvent(message As String) As Boolean
        Dim errorKeywords As String() = {"Problema de conexión", "Fallo", "Error", "Deshabilitado", "Caída del adaptador"}
        For Each keyword As String In errorKeywords
            If message.Contains(keyword) AndAlso Not message.StartsWith("Calidad de señal") Then
                Return True
            End If
        Next
        Return False
    End Function

    ' Mostrar el evento en el TextBoxLogViewer
    Private Sub AppendToLogViewer(message As String)
        TextBoxLogViewer.AppendText($"{DateTime.Now}: {message}{Environment.NewLine}")

        ' Mover el desplazamiento del TextBox al final para seguir el último evento
        TextBoxLogViewer.SelectionStart = TextBoxLogViewer.Text.Length
        TextBoxLogViewer.ScrollToCaret()
    End Sub

    ' Función del botón de borrar para limpiar el archivo de log y el TextBox
    Private Sub ButtonClearLog_Click(sender As Object, e As EventArgs) Handles ButtonClearLog.Click
        Try
            If File.Exists(logFilePath) Then
                ' Borrar el archivo de log (vaciar el contenido)
                File.WriteAllText(logFilePath, String.Empty)

                ' Limpiar también el contenido del TextBox si existe
                TextBoxLogViewer.Clear()

                MessageBox.Show("El log ha sido borrado correctamente.", "Log Borrado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("El archivo de log no existe.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show($"Error al borrar el log: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Manejador para el botón "Explorar"
    Private Sub ButtonBrowseLogPath_Click(sender As Object, e As EventArgs) Handles ButtonBrowseLogPath.Click
        Using folderDialog As New FolderBrowserDialog()
            ' Configurar el diálogo para elegir carpeta
            folderDialog.Description = "Seleccione la carpeta para guardar el log"
            folderDialog.ShowNewFolderButton = True

            ' Verificar si el usuario selecciona una carpeta y actualizar el TextBox
            If folderDialog.ShowDialog() = DialogResult.OK Then
                ' Only the text box changes here. logFilePath takes the new value when the options
                ' are saved.
                TextBoxLogPath.Text = IO.Path.Combine(folderDialog.SelectedPath, "WiFiLog.txt") ' Asigna el nombre predeterminado "WiFiLog.txt"
            End If
        End Using
    End Sub
    Private Sub NotifyIcon1_MouseMove(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseMove
        ' Reiniciar la selección del texto en el TextBox
        TextBoxLogPath.SelectionStart = 0
        TextBoxLogPath.SelectionLength = 0

        ' NotifyIcon.Text must stay within 63 characters, so the composed tooltip has to stay
        ' short.
        NotifyIcon1.Text = $"WM4W > Intensidad: {Porcentaje.Text} - Down: {LabelDownloadSpeed.Text}"
    End Sub

    Private Function CheckAdapterStatus() As String
        ' When reactivation is disabled, no WMI query runs, so the adapter's state is never read
        ' or changed.
        If CheckBoxDisableReactivation.Checked Then
            Return "Reactivación automática deshabilitada."
        End If

        Try
            Dim interfaceName As String = "Wi-Fi" ' Cambiar si es necesario

            ' Primeravez only goes up once an adapter is found. If no adapter matches, this search
            ' message is logged on every check.
            If Primeravez = 1 Then LogEvent($"Buscando adaptador con NetConnectionID = '{interfaceName}'")

            Dim searcher As New ManagementObjectSearcher(
            $"SELECT * FROM Win32_NetworkAdapter WHERE NetConnectionID = '{interfaceName}'")

            ' If the query returns several adapters, the first one decides the result. If it
            ' returns none, the loop falls through to "Adaptador no encontrado".
            For Each adapter As ManagementObject In searcher.Get()
                Dim netEnabledObj As Object = adapter("NetEnabled")
                Dim isEnabled As Boolean = False

                If netEnabledObj IsNot Nothing Then
                    isEnabled = CBool(netEnabledObj)
                End If
                If Primeravez = 1 Then
                    LogEvent($"Encontrado adaptador: {adapter("Name")}, NetEnabled: {isEnabled}")
                    Primeravez += 1
                End If
                If isEnabled Then
                    Return "Adaptador funcionando correctamente"
                Else
                    LogEvent($"Adaptador deshabilitado. Intentando reactivarlo vía WMI... ({interfaceName})")

                    ' Intento de reactivación vía WMI
                    Dim result As Object = adapter.InvokeMethod("Enable", Nothing)
                    LogEvent($"Resultado Enable WMI: {result}")

                    ' Esperar un momento para asegurarnos de que el cambio se ha aplicado
                    Thread.Sleep(5000)

                    ' Win32_NetworkAdapter.Enable returns 0 on success. Nothing or any other code
                    ' sends control to the netsh retries.
                    If result Is Nothing OrElse CInt(result) <> 0 Then ' WMI devolvió un error o null
                        LogEvent("La reactivación del adaptador mediante WMI falló. Intentando con netsh...")

                        ' Intento con netsh
                        If ReactivateWiFiAdapter(interfaceName, 3) Then
                            Return "Adaptador reactivado tras múltiples intentos mediante netsh."
                        Else
                            LogEvent("Fallo al reactivar el adaptador tras múltiples intentos.")
                            Return "Error al reactivar el adaptador tras múltiples intentos."
                        End If
                    Else
                        ' Si WMI reporta éxito, verificar el estado real del adaptador
                        If VerifyAdapterEnabled(interfaceName) Then
                            LogEvent("Adaptador reactivado correctamente mediante WMI.")
                            Return "Adaptador reactivado correctamente."
                        Else
                            LogEvent("La operación WMI informó éxito, pero el adaptador no está habilitado. Intentando con netsh...")

                            ' Si el estado no refleja el cambio, intentar con netsh
                            If ReactivateWiFiAdapter(interfaceName, 3) Then
                                Return "Adaptador reactivado tras múltiples intentos mediante netsh."
                            Else
                                LogEvent("Fallo al reactivar el adaptador tras múltiples intentos.")
                                Return "Error al reactivar el adaptador tras múltiples intentos."
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            LogEvent($"Error al comprobar adaptador: {ex.Message}")
            Return $"Error al comprobar adaptador: {ex.Message}"
        End Try

        Return "Adaptador no encontrado"
    End Function

    Private Function ReactivateWiFiAdapterPowerShell(interfaceName As String) As Boolean
        Try
            ' Comando PowerShell para habilitar el adaptador de red
            Dim safeName As String = interfaceName.Replace("""", "").Replace("'", "''")
            Dim powerShellCommand As String = $"Enable-NetAdapter -Name '{safeName}' -Confirm:$false"

            Dim startInfo As New ProcessStartInfo() With {
                                                        .FileName = "powershell.exe",
                                                        .Arguments = $"-NoProfile -ExecutionPolicy Bypass -Command ""{powerShellCommand}""",
                                                        .RedirectStandardOutput = True,
                                                        .RedirectStandardError = True,
                                                        .UseShellExecute = False,
                                                        .CreateNoWindow = True
                                                        }

            Using psProcess As Process = Process.Start(startInfo)
                Dim output As String = psProcess.StandardOutput.ReadToEnd()
                Dim errorOutput As String = psProcess.StandardError.ReadToEnd()
                psProcess.WaitForExit()

                If psProcess.ExitCode = 0 Then
                    LogEvent($"Adaptador '{interfaceName}' reactivado correctamente mediante PowerShell.")
                    Return True
                Else
                    LogEvent($"Error al reactivar el adaptador mediante PowerShell: {errorOutput}")
                    Return False
                End If
            End Using
        Catch ex As Exception
            LogEvent($"Excepción al intentar reactivar el adaptador con PowerShell: {ex.Message}")
            Return False
        End Try
    End Function

    Private Function ReactivateWiFiAdapterSingle(interfaceName As String) As Boolean
        Try
            LogEvent($"Intentando reactivar el adaptador '{interfaceName}' mediante netsh...")

            ' Configuración para ocultar la ventana CMD
            Dim safeName As String = interfaceName.Replace("""", "")
            Dim startInfo As New ProcessStartInfo("netsh", $"interface set interface name=""{safeName}"" admin=enabled") With {
            .RedirectStandardOutput = True,
            .UseShellExecute = False,
            .CreateNoWindow = True
        }

            Using netshProcess As Process = Process.Start(startInfo)
                Dim output As String = netshProcess.StandardOutput.ReadToEnd()
                netshProcess.WaitForExit()

                LogEvent($"Salida de netsh: {output}")

                ' Verificar si el adaptador realmente se reactivó
                If netshProcess.ExitCode = 0 Then
                    ' Exit code 0 from netsh is not trusted on its own; NetEnabled must also read
                    ' True.
                    If VerifyAdapterEnabled(interfaceName) Then
                        LogEvent($"Adaptador '{interfaceName}' reactivado correctamente mediante netsh.")
                        Return True
                    Else
                        LogEvent($"netsh ejecutó con éxito, pero el adaptador '{interfaceName}' no se reactivó.")
                    End If
                Else
                    LogEvent($"netsh no pudo reactivar el adaptador '{interfaceName}'. Código de salida: {netshProcess.ExitCode}")
                End If
            End Using
        Catch ex As Exception
            LogEvent($"Error al intentar reactivar el adaptador con netsh: {ex.Message}")
        End Try
        Return False
    End Function

    Private Function ReactivateWiFiAdapter(interfaceName As String, maxAttempts As Integer) As Boolean
        For attempt As Integer = 1 To maxAttempts
            LogEvent($"Intento {attempt} de reactivar el adaptador '{interfaceName}' mediante netsh...")

            If ReactivateWiFiAdapterSingle(interfaceName) Then
                Return True
            End If

            ' Esperar un intervalo antes de reintentar
            Thread.Sleep(5000)
        Next
        Return False
    End Function

    Private Function RestartWLANService() As Boolean
        Try
            LogEvent("Intentando reiniciar el servicio 'WLAN AutoConfig'...")
            Dim service As New ServiceProcess.ServiceController("WlanSvc")

            ' Detener el servicio
            If service.Status = ServiceProcess.ServiceControllerStatus.Running Then
                service.Stop()
                service.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(10))
                LogEvent("Servicio 'WLAN AutoConfig' detenido correctamente.")
            Else
                LogEvent("Servicio 'WLAN AutoConfig' no estaba en ejecución.")
            End If

            ' Iniciar el servicio
            service.Start()
            service.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(10))
            LogEvent("Servicio 'WLAN AutoConfig' iniciado correctamente.")

            Return True
        Catch ex As Exception
            LogEvent($"Error al reiniciar el servicio 'WLAN AutoConfig': {ex.Message}")
            Return False
        End Try
    End Function

    Private Function VerifyAdapterEnabled(interfaceName As String) As Boolean
        Try
            ' Backslash and single quote are escaped for the WQL string literal below.
            Dim safeName As String = interfaceName.Replace("\", "\\").Replace("'", "\'")
            Dim verificationSearcher As New ManagementObjectSearcher(
            $"SELECT * FROM Win32_NetworkAdapter WHERE NetConnectionID = '{safeName}'"
)

            For Each adapter As ManagementObject In verificationSearcher.Get()
                ' Returns True if any adapter with this connection name reports NetEnabled. A
                ' missing property counts as disabled.
                If adapter("NetEnabled") IsNot Nothing AndAlso CBool(adapter("NetEnabled")) Then
                    Return True ' El adaptador está habilitado correctamente
                End If
            Next
        Catch ex As Exception
            LogEvent($"Error al verificar estado del adaptador: {ex.Message}")
        End Try
        Return False ' El adaptador sigue deshabilitado o no se pudo verificar
    End Function

End Class
