' Stand-in for Atomic.CF.Network (device network status): connected while any network
' interface, the loopback among them, is up.
Namespace Atomic.CF
    Public Class Network
        Public Sub New(ByVal watch As Boolean, ByVal interval As Integer)
        End Sub

        Public Shared ReadOnly Property Connected() As Boolean
            Get
                For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                    If nic.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up OrElse _
                       nic.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Loopback Then Return True
                Next
                Return False
            End Get
        End Property
    End Class
End Namespace
