' Stand-in for one member of Mono's Ping: Send with an empty address pings this machine under Mono,
' where .NET Framework throws, as Form1's internet check counts on.
Friend Class Ping
    Inherits System.Net.NetworkInformation.Ping

    Public Shadows Function Send(hostNameOrAddress As String) As System.Net.NetworkInformation.PingReply
        If String.IsNullOrEmpty(hostNameOrAddress) Then Throw New ArgumentNullException(NameOf(hostNameOrAddress))
        Return MyBase.Send(hostNameOrAddress)
    End Function
End Class
