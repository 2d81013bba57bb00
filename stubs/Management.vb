' Stand-in for WMI (System.Management), whose ManagementObjectSearcher.Get is not implemented
' under Mono. It answers Win32_NetworkAdapterConfiguration from the machine's real adapters.
Imports System.Net.NetworkInformation

Namespace System.Management

    Public Class ManagementObjectSearcher
        ' The callers ask only for Win32_NetworkAdapterConfiguration rows that have a MAC address.
        Public Sub New(ByVal queryString As String)
        End Sub

        ''' <summary>
        ''' The query string is ignored, unlike WMI, which runs it: any query returns one row per
        ''' adapter with a nonzero MAC, whatever class or filter was asked for.
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim rows As New List(Of ManagementObject)
            For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Dim mac As Byte() = adapter.GetPhysicalAddress().GetAddressBytes()
                If mac.Length = 0 OrElse Array.TrueForAll(mac, Function(b) b = 0) Then Continue For
                Dim addresses As New List(Of String)
                For Each address As UnicastIPAddressInformation In adapter.GetIPProperties().UnicastAddresses
                    addresses.Add(address.Address.ToString())
                Next
                Dim row As New ManagementObject
                row.properties("MacAddress") = BitConverter.ToString(mac).Replace("-", ":")
                row.properties("IPEnabled") = adapter.OperationalStatus = OperationalStatus.Up AndAlso addresses.Count > 0
                row.properties("IPAddress") = addresses.ToArray()
                rows.Add(row)
            Next
            Return New ManagementObjectCollection(rows)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly rows As List(Of ManagementObject)

        Friend Sub New(ByVal rows As List(Of ManagementObject))
            Me.rows = rows
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return rows.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Friend ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return properties(propertyName)
            End Get
        End Property
    End Class

    Public Class ManagementClass
        Inherits ManagementObject
    End Class
End Namespace
