Imports System.IO
Imports Microsoft.Win32

' Una prueba por tarea de Form1, y sus ramas de error. Se ejecutan con
' stubs/run, dentro del espacio de red del adaptador "Wi-Fi" de pruebas (stubs/wifi).
Public Class Form1Tests
    ''' <summary>
    ''' Registry path of the per-user Run key. Tests that change it restore it in their Finally
    ''' blocks, so later tests find the key present.
    ''' </summary>
    Const rutaRun As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' Runs ip with the given arguments and fails the test on any non-zero exit code, so a link
    ''' change or rename that did not happen cannot pass unnoticed.
    ''' </summary>
    Private Shared Sub Ip(argumentos As String)
        Using ipProcess As Process = Process.Start(New ProcessStartInfo("ip", argumentos) With {.UseShellExecute = False})
            ipProcess.WaitForExit()
            Assert.Equal(0, ipProcess.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the interface flags as hex and tests bit 1 (IFF_UP), the same bit the searcher reports
    ''' as NetEnabled. For example, "0x1003" parses to 4099, and 4099 And 1 = 1, so the adapter
    ''' counts as up.
    ''' </summary>
    Private Shared Function WiFiActivo() As Boolean
        Return (Convert.ToInt32(File.ReadAllText("/sys/class/net/Wi-Fi/flags").Trim(), 16) And 1) = 1
    End Function

    <Fact>
    Public Sub Start_LoadsConfigIntoTheTrayAndReadsTheRunKey()
        ' The startup box is expected to be checked because this WM4W value exists before the form
        ' starts. The value's text itself is never compared.
        Registry.CurrentUser.CreateSubKey(rutaRun).SetValue("WM4W", "x")
        Try
            Using p As New Programa()
                Dim f As Form1 = p.Form
                Assert.False(p.EnUI(Function() f.ShowInTaskbar))
                Assert.True(f.NotifyIcon1.Visible)
                Assert.Equal("WM4W > by monitor-wifi.example", f.NotifyIcon1.Text)
                Assert.Equal("Salir", f.NotifyIcon1.ContextMenuStrip.Items(0).Text)
                ' The log path and the other fields must match what Programa wrote to config.json.
                Assert.Equal(Programa.LogPath, p.EnUI(Function() f.TextBoxLogPath.Text))
                Assert.Equal(60000D, p.EnUI(Function() f.NumericUpDownInterval.Value))
                Assert.Equal({"127.0.0.1", "127.0.0.2", "127.0.0.3", "127.0.0.4"},
                             p.EnUI(Function() {f.TextBoxPing1.Text, f.TextBoxPing2.Text, f.TextBoxPing3.Text, f.TextBoxPing4.Text}))
                Assert.True(Directory.Exists(Path.GetDirectoryName(Programa.LogPath)))
                Assert.True(f.Timer1.Enabled)
                Assert.Equal(60000, f.Timer1.Interval)
                Assert.True(p.EnUI(Function() f.CheckBoxStartup.Checked))
            End Using
        Finally
            ' With False, DeleteValue does not throw if the value is already gone.
            Registry.CurrentUser.OpenSubKey(rutaRun, True).DeleteValue("WM4W", False)
        End Try
    End Sub

    <Fact>
    Public Sub InternetCheck_SkipsAnAddressThatThrowsAndNamesTheFirstThatAnswers()
        Using p As New Programa({"", "127.0.0.2", "127.0.0.3", "127.0.0.4"})
            p.Tick()
            Assert.Equal("Estado de Internet: Conexión establecida con 127.0.0.2", p.EnUI(Function() p.Form.LabelInternetStatus.Text))
        End Using
    End Sub

    <Fact>
    Public Sub InternetCheck_LogsWhenNoAddressAnswers()
        ' All four addresses are empty, so every Send throws, and the log line counts all 4 as
        ' failed.
        Using p As New Programa({"", "", "", ""})
            p.Tick()
            Assert.Equal("Estado de Internet: Sin conexión a Internet", p.EnUI(Function() p.Form.LabelInternetStatus.Text))
            Assert.Contains("Sin conexión a internet (4 ips establecidas han fallado)", File.ReadAllText(Programa.LogPath))
        End Using
    End Sub

    <Fact>
    Public Sub AdapterCheck_ReactivatesADisabledAdapterThroughWmi()
        Using p As New Programa()
            ' A first tick with the adapter up sets the normal state and logs the adapter as found
            ' with NetEnabled True before it is taken down.
            p.Tick()
            Assert.Equal("Estado del adaptador: Adaptador funcionando correctamente", p.EnUI(Function() p.Form.LabelAdapterStatus.Text))
            Ip("link set dev Wi-Fi down")
            ' El tick que llega con el chequeo aún en curso se salta: una sola reactivación
            p.Llamar("Timer1_Tick", p.Form.Timer1, EventArgs.Empty)
            p.Tick()
            Assert.Equal("Estado del adaptador: Adaptador reactivado correctamente.", p.EnUI(Function() p.Form.LabelAdapterStatus.Text))
            Dim log As String = File.ReadAllText(Programa.LogPath)
            Assert.Contains("Encontrado adaptador: Wi-Fi, NetEnabled: True", log)
            Dim deshabilitado As String = "Adaptador deshabilitado. Intentando reactivarlo vía WMI... (Wi-Fi)"
            Assert.Contains(deshabilitado, log)
            ' The first and last index being equal proves the message was logged exactly once, so
            ' the skipped tick did not start a second reactivation.
            Assert.Equal(log.IndexOf(deshabilitado), log.LastIndexOf(deshabilitado))
            Assert.Contains("Adaptador reactivado correctamente mediante WMI.", log)
            ' The searcher's Enable runs ip link set up, so the interface must really be up again
            ' afterwards.
            Assert.True(WiFiActivo())
        End Using
    End Sub

    <Fact>
    Public Sub AdapterCheck_LeavesTheAdapterAloneWhenReactivationIsDisabled()
        ' With reactivation disabled in config.json, the down adapter must be reported but never
        ' re-enabled.
        Using p As New Programa(disableReactivation:=True)
            Ip("link set dev Wi-Fi down")
            Try
                p.Tick()
                Assert.Equal("Estado del adaptador: Reactivación automática deshabilitada.", p.EnUI(Function() p.Form.LabelAdapterStatus.Text))
                Assert.False(WiFiActivo())
            Finally
                ' The link is brought up in Finally so that a failing assertion does not leave the
                ' interface down for later tests.
                Ip("link set dev Wi-Fi up")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAdapter_NotFoundAndNoSignalNorSpeed()
        ' The signal variable is set on purpose. After the rename no Wi-Fi directory exists, so
        ' both the adapter query and the signal query return no rows, and the signal must still
        ' read 0 %.
        Environment.SetEnvironmentVariable("WIFI_SIGNAL_DBM", "-60")
        ' The link must be down before ip can rename it. The new name hides it from every lookup
        ' of "Wi-Fi".
        Ip("link set dev Wi-Fi down")
        Ip("link set dev Wi-Fi name Wi-Fi-off")
        Try
            Using p As New Programa()
                p.Tick()
                ' A second tick is needed because speeds are measured between ticks. With no
                ' adapter, both speeds must stay at zero.
                p.Tick()
                Assert.Equal("Estado del adaptador: Adaptador no encontrado", p.EnUI(Function() p.Form.LabelAdapterStatus.Text))
                Assert.Equal("0 %", p.EnUI(Function() p.Form.Porcentaje.Text))
                Assert.Equal("Subida: 0.00 MB/s", p.EnUI(Function() p.Form.LabelUploadSpeed.Text))
                Assert.Equal("Bajada: 0.00 MB/s", p.EnUI(Function() p.Form.LabelDownloadSpeed.Text))
            End Using
        Finally
            Environment.SetEnvironmentVariable("WIFI_SIGNAL_DBM", Nothing)
            ' The name is restored before the link is brought up, because the other tests address
            ' the interface as Wi-Fi.
            Ip("link set dev Wi-Fi-off name Wi-Fi")
            Ip("link set dev Wi-Fi up")
        End Try
    End Sub

    <Fact>
    Public Sub Signal_ShowsTheNetshPercentageOrZeroWithoutReading()
        Using p As New Programa()
            ' The variable is set only for the first tick. Clearing it makes the searcher return
            ' no row, which the second tick must show as 0.
            Environment.SetEnvironmentVariable("WIFI_SIGNAL_DBM", "-60")
            Try
                p.Tick()
            Finally
                Environment.SetEnvironmentVariable("WIFI_SIGNAL_DBM", Nothing)
            End Try
            Assert.Equal(80, p.EnUI(Function() p.Form.ProgressBarSignalQuality.Value))
            Assert.Equal("80 %", p.EnUI(Function() p.Form.Porcentaje.Text))
            p.Tick()
            Assert.Equal(0, p.EnUI(Function() p.Form.ProgressBarSignalQuality.Value))
            Assert.Equal("0 %", p.EnUI(Function() p.Form.Porcentaje.Text))
        End Using
    End Sub

    <Fact>
    Public Sub Speeds_ComeFromTheWiFiCountersBetweenTwoTicks()
        Using p As New Programa()
            p.Tick()
            ' Tráfico por el adaptador hacia el punto de acceso de pruebas (stubs/wifi)
            Using pingSender As New System.Net.NetworkInformation.Ping()
                ' Forty echo requests of 60 000 bytes each send about 2.4 MB out and receive about
                ' as much back in replies, so both counters grow between the two ticks.
                For i As Integer = 1 To 40
                    pingSender.Send("10.99.0.2", 1000, New Byte(59999) {})
                Next
            End Using
            p.Tick()
            Assert.NotEqual("Subida: 0.00 MB/s", p.EnUI(Function() p.Form.LabelUploadSpeed.Text))
            Assert.NotEqual("Bajada: 0.00 MB/s", p.EnUI(Function() p.Form.LabelDownloadSpeed.Text))
        End Using
    End Sub

    <Fact>
    Public Sub LogEvent_AppendsToTheFileAndTheViewerAndTickReloadsIt()
        Using p As New Programa()
            Task.Run(Sub() p.Llamar("LogEvent", "Evento de prueba")).Wait()
            ' Programa deleted the folder when it rewrote the config, so the file must now hold
            ' exactly one timestamped line, with either line ending.
            Assert.Matches("^.+: Evento de prueba\r?\n$", File.ReadAllText(Programa.LogPath))
            Assert.Contains(": Evento de prueba", p.EnUI(Function() p.Form.TextBoxLogViewer.Text))
            ' A line written from outside the form must reach the viewer only after a tick reloads
            ' the file.
            File.AppendAllText(Programa.LogPath, "Línea añadida fuera" & Environment.NewLine)
            p.Tick()
            Assert.Contains("Línea añadida fuera", p.EnUI(Function() p.Form.TextBoxLogViewer.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TrayDoubleClick_ChecksEverythingAndOpensTheWindow()
        Environment.SetEnvironmentVariable("WIFI_SIGNAL_DBM", "-60")
        Try
            Using p As New Programa()
                p.Llamar("NotifyIcon1_MouseDoubleClick", p.Form.NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                ' The test polls until ShowInTaskbar becomes true instead of reading it once after
                ' the handler returns.
                Programa.Esperar(Function() p.EnUI(Function() p.Form.ShowInTaskbar))
                Assert.Equal(FormWindowState.Normal, p.EnUI(Function() p.Form.WindowState))
                Assert.Equal("Estado de Internet: Conexión establecida con 127.0.0.1", p.EnUI(Function() p.Form.LabelInternetStatus.Text))
                Assert.Equal("Estado del adaptador: Adaptador funcionando correctamente", p.EnUI(Function() p.Form.LabelAdapterStatus.Text))
                Assert.Equal("Calidad de señal: 40", p.EnUI(Function() p.Form.LabelSignalQuality.Text))
            End Using
        Finally
            Environment.SetEnvironmentVariable("WIFI_SIGNAL_DBM", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub TrayHover_ShowsSignalAndDownloadInTheTooltip()
        Using p As New Programa()
            ' The mouse move comes before any tick, so no signal or download reading exists yet
            ' and the tooltip carries only its placeholders.
            p.Llamar("NotifyIcon1_MouseMove", p.Form.NotifyIcon1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
            Assert.Equal("WM4W > Intensidad: . - Down: -", p.Form.NotifyIcon1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TrayMenuExit_HidesTheIconAndEndsTheProgram()
        Using p As New Programa()
            ' Item 0 is the Salir entry that the start test checks by its text.
            p.EnUI(Sub() p.Form.NotifyIcon1.ContextMenuStrip.Items(0).PerformClick())
            ' Exiting must end Application.Run, so the form's thread has to finish within ten
            ' seconds. Dispose then skips Close.
            Assert.True(p.Hilo.Join(10000))
            Assert.False(p.Form.NotifyIcon1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SaveOptions_WritesConfigThatTheNextStartReadsBack()
        ' This folder does not exist yet under the test folder.
        Dim otroLog As String = Path.Combine(Programa.Carpeta, "otros", "WiFiLog.txt")
        Using p As New Programa()
            p.EnUI(Sub()
                       p.Form.TextBoxLogPath.Text = otroLog
                       p.Form.NumericUpDownInterval.Value = 30000
                       p.Form.TextBoxPing1.Text = "127.0.0.9"
                       p.Form.CheckBoxDisableReactivation.Checked = True
                   End Sub)
            ' The save dialog is accepted and its title returned. The new interval must reach the
            ' running timer at once, not only at the next start.
            Assert.Equal("Configuración", p.PulsarConDialogo(Sub() p.Form.ButtonSaveLogPath.PerformClick()))
            Assert.Equal(30000, p.Form.Timer1.Interval)
            ' Guardar crea la carpeta del nuevo log
            Task.Run(Sub() p.Llamar("LogEvent", "En el log nuevo")).Wait()
            Assert.Contains("En el log nuevo", File.ReadAllText(otroLog))
        End Using
        ' With escribirConfig False, the config written by Save is kept, so this second start
        ' reads back what the first one saved. TextBoxPing2 was never edited and keeps 127.0.0.2.
        Using p As New Programa(escribirConfig:=False)
            Assert.Equal(otroLog, p.EnUI(Function() p.Form.TextBoxLogPath.Text))
            Assert.Equal(30000D, p.EnUI(Function() p.Form.NumericUpDownInterval.Value))
            Assert.Equal("127.0.0.9", p.EnUI(Function() p.Form.TextBoxPing1.Text))
            Assert.Equal("127.0.0.2", p.EnUI(Function() p.Form.TextBoxPing2.Text))
            Assert.True(p.EnUI(Function() p.Form.CheckBoxDisableReactivation.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub Browse_PutsTheChosenFolderInTheLogPathBox()
        Using p As New Programa()
            ' Se elige la primera carpeta del árbol del diálogo (el escritorio)
            p.PulsarConDialogo(Sub() p.Form.ButtonBrowseLogPath.PerformClick(),
                               Sub(dialogo)
                                   ' The folder dialog holds a TreeView. Selecting its first node
                                   ' before accepting chooses that folder.
                                   Dim arbol As TreeView = dialogo.Controls.OfType(Of TreeView)().First()
                                   arbol.SelectedNode = arbol.Nodes(0)
                               End Sub)
            ' The chosen folder gets WiFiLog.txt appended as the file name.
            Assert.Equal(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "WiFiLog.txt"), p.EnUI(Function() p.Form.TextBoxLogPath.Text))
            ' Solo "Guardar opciones" cambia la ruta del log
            Task.Run(Sub() p.Llamar("LogEvent", "Sigue en el log anterior")).Wait()
            Assert.Contains("Sigue en el log anterior", File.ReadAllText(Programa.LogPath))
        End Using
    End Sub

    <Fact>
    Public Sub ClearLog_EmptiesTheFileAndTheViewer()
        Using p As New Programa()
            Task.Run(Sub() p.Llamar("LogEvent", "Evento de prueba")).Wait()
            ' An event is logged first so the file exists. Clearing must empty the file rather
            ' than delete it, since the next assertion reads it.
            Assert.Equal("Log Borrado", p.PulsarConDialogo(Sub() p.Form.ButtonClearLog.PerformClick()))
            Assert.Equal("", File.ReadAllText(Programa.LogPath))
            Assert.Equal("", p.EnUI(Function() p.Form.TextBoxLogViewer.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ClearLog_WarnsWhenTheFileDoesNotExist()
        Using p As New Programa()
            ' Without any LogEvent the file is absent, because Programa deleted the folder.
            ' Clearing must then show an error dialog and not create the file.
            Assert.Equal("Error", p.PulsarConDialogo(Sub() p.Form.ButtonClearLog.PerformClick()))
            Assert.False(File.Exists(Programa.LogPath))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithWindows_WritesAndDeletesTheRunValue()
        Using p As New Programa()
            p.EnUI(Sub() p.Form.CheckBoxStartup.Checked = True)
            Assert.Equal(Application.ExecutablePath, Registry.CurrentUser.OpenSubKey(rutaRun).GetValue("WM4W"))
            Assert.Equal("Estado > La aplicación se cargará al iniciar Windows.", p.Form.LEstado.Text)
            p.EnUI(Sub() p.Form.CheckBoxStartup.Checked = False)
            Assert.Null(Registry.CurrentUser.OpenSubKey(rutaRun).GetValue("WM4W"))
            Assert.Equal("Estado > La aplicación ya no se cargará al iniciar Windows", p.Form.LEstado.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithWindows_ShowsTheErrorWhenTheRunKeyIsMissing()
        ' With False, no exception is thrown if the key is already missing. The form's registry
        ' write then fails and is reported in a dialog.
        Registry.CurrentUser.DeleteSubKeyTree(rutaRun, False)
        Try
            Using p As New Programa()
                Assert.Equal("Error", p.PulsarConDialogo(Sub() p.Form.CheckBoxStartup.Checked = True))
            End Using
        Finally
            ' The key is recreated in Finally so later tests find the Run key again.
            Registry.CurrentUser.CreateSubKey(rutaRun)
        End Try
    End Sub
End Class
