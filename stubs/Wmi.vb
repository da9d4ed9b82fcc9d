' Stand-in for WMI (System.Management), which Mono does not implement. Only what Form1 calls,
' answered from Linux's network interfaces and from the radio stand-in (WIFI_SIGNAL_DBM, in dBm):
' Win32_NetworkAdapter gives the interface named by NetConnectionID, MSNdis_80211_ReceivedSignalStrength
' the radio's reading for the "Wi-Fi" interface.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly query As String

        Public Sub New(queryString As String)
            query = queryString
        End Sub

        Public Sub New(scope As String, queryString As String)
            query = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim results As New ManagementObjectCollection()
            Dim adapterQuery As Match = Regex.Match(query, "FROM Win32_NetworkAdapter WHERE NetConnectionID = '(.*)'$")
            If adapterQuery.Success Then
                Dim name As String = adapterQuery.Groups(1).Value
                If Directory.Exists("/sys/class/net/" & name) Then
                    ' NetEnabled es el bit IFF_UP de la interfaz (administrativamente activa)
                    Dim flags As Integer = Convert.ToInt32(File.ReadAllText($"/sys/class/net/{name}/flags").Trim(), 16)
                    results.Add(New ManagementObject(New Dictionary(Of String, Object) From {
                        {"Name", name}, {"NetEnabled", (flags And 1) = 1}}))
                End If
            ElseIf query.EndsWith("FROM MSNdis_80211_ReceivedSignalStrength") Then
                Dim dbm As String = Environment.GetEnvironmentVariable("WIFI_SIGNAL_DBM")
                If Not String.IsNullOrEmpty(dbm) AndAlso Directory.Exists("/sys/class/net/Wi-Fi") Then
                    results.Add(New ManagementObject(New Dictionary(Of String, Object) From {
                        {"InstanceName", "Wi-Fi"}, {"Ndis80211ReceivedSignalStrength", CInt(dbm)}}))
                End If
            End If
            Return results
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As Dictionary(Of String, Object)

        Friend Sub New(properties As Dictionary(Of String, Object))
            Me.properties = properties
        End Sub

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Return properties(propertyName)
            End Get
        End Property

        ' Solo Enable: activa la interfaz (ip link set dev <nombre> up) y devuelve 0, o el código del fallo
        Public Function InvokeMethod(methodName As String, args As Object()) As Object
            If methodName <> "Enable" Then Throw New NotSupportedException(methodName)
            Using ipProcess As Process = Process.Start(New ProcessStartInfo("ip", $"link set dev {properties("Name")} up") With {.UseShellExecute = False})
                ipProcess.WaitForExit()
                Return CUInt(ipProcess.ExitCode)
            End Using
        End Function
    End Class
End Namespace
