' Stand-in for the Managed Wifi API (NativeWifi), which reads the Windows WLAN service that these
' machines lack. It holds only the members that Comms calls. It reports one adapter, the loopback
' interface, as connected to the network named by the environment variable PRILETOR_WIFI_SSID,
' and as disconnected while that variable is unset.

Imports System.Net.NetworkInformation

Namespace NativeWifi
    Public Class Wlan
        Public Enum WlanInterfaceState
            NotReady = 0
            Connected = 1
            AdHocNetworkFormed = 2
            Disconnecting = 3
            Disconnected = 4
            Associating = 5
            Discovering = 6
            Authenticating = 7
        End Enum

        Public Structure Dot11Ssid
            Public SSIDLength As UInteger
            Public SSID As Byte()
        End Structure

        Public Structure WlanAssociationAttributes
            Public dot11Ssid As Dot11Ssid
        End Structure

        Public Structure WlanConnectionAttributes
            Public wlanAssociationAttributes As WlanAssociationAttributes
        End Structure
    End Class

    Public Class WlanClient
        Public ReadOnly Property Interfaces As WlanInterface()
            Get
                Return {New WlanInterface(Environment.GetEnvironmentVariable("PRILETOR_WIFI_SSID"))}
            End Get
        End Property

        Public Class WlanInterface
            Private ReadOnly ssid As String

            Friend Sub New(ssid As String)
                Me.ssid = ssid
            End Sub

            Public ReadOnly Property InterfaceState As Wlan.WlanInterfaceState
                Get
                    Return If(String.IsNullOrEmpty(ssid), Wlan.WlanInterfaceState.Disconnected, Wlan.WlanInterfaceState.Connected)
                End Get
            End Property

            Public ReadOnly Property CurrentConnection As Wlan.WlanConnectionAttributes
                Get
                    Dim attributes As New Wlan.WlanConnectionAttributes
                    attributes.wlanAssociationAttributes.dot11Ssid.SSID = Text.Encoding.ASCII.GetBytes(If(ssid, ""))
                    attributes.wlanAssociationAttributes.dot11Ssid.SSIDLength = CUInt(attributes.wlanAssociationAttributes.dot11Ssid.SSID.Length)
                    Return attributes
                End Get
            End Property

            Public ReadOnly Property NetworkInterface As NetworkInterface
                Get
                    Return Global.System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().First(
                        Function(n) n.NetworkInterfaceType = NetworkInterfaceType.Loopback)
                End Get
            End Property
        End Class
    End Class
End Namespace
