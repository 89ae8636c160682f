' Stand-in for the System.Management (WMI) types that Global.vb uses. WMI is Windows' own
' service and is not here under Mono; these answer from this machine instead: the network
' adapters from NetworkInterface, the processor id from /proc/cpuinfo. Built into the program
' in place of the framework's System.Management.dll. What no job reads answers Nothing.
Imports System.Net.NetworkInformation

Namespace Global.System.Management

    Public Class ManagementObject
        Implements IDisposable

        Private ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(ByVal path As String)
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                Values.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property

        Friend Sub SetValue(ByVal propertyName As String, ByVal value As Object)
            Values(propertyName) = value
        End Sub

        Public Sub [Get]()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)

        ' WMI class name -> its instances on this machine.
        Friend Shared Function Query(ByVal className As String) As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            Select Case className.ToLowerInvariant()
                Case "win32_networkadapterconfiguration"
                    For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                        If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                        Dim mo As New ManagementObject
                        Dim bytes As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
                        mo.SetValue("IPEnabled", nic.OperationalStatus = OperationalStatus.Up AndAlso bytes.Length > 0)
                        mo.SetValue("MacAddress", String.Join(":", Array.ConvertAll(bytes, Function(b) b.ToString("X2"))))
                        result.Add(mo)
                    Next
                Case "win32_processor"
                    Dim mo As New ManagementObject
                    mo.SetValue("processorId", CpuInfoId())
                    result.Add(mo)
            End Select
            Return result
        End Function

        ' What the kernel says of the processor: its serial where it gives one, else its
        ' vendor, family, model and stepping, the parts from which WMI builds processorId.
        Private Shared Function CpuInfoId() As String
            Dim fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If IO.File.Exists("/proc/cpuinfo") Then
                For Each line As String In IO.File.ReadAllLines("/proc/cpuinfo")
                    Dim p As Integer = line.IndexOf(":"c)
                    If p < 0 Then Continue For
                    Dim key As String = line.Substring(0, p).Trim()
                    If Not fields.ContainsKey(key) Then fields(key) = line.Substring(p + 1).Trim()
                Next
            End If
            Dim serial As String = Nothing
            If fields.TryGetValue("Serial", serial) Then Return serial.ToUpperInvariant()
            Dim id As String = ""
            For Each key As String In New String() {"vendor_id", "cpu family", "model", "stepping"}
                Dim value As String = Nothing
                If fields.TryGetValue(key, value) Then id &= value
            Next
            Return id
        End Function
    End Class

    Public Class ManagementClass
        Private ReadOnly ClassName As String

        Public Sub New(ByVal path As String)
            ClassName = path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Return ManagementObjectCollection.Query(ClassName)
        End Function
    End Class

    Public Class SelectQuery
        Friend ReadOnly ClassName As String

        Public Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly Query As SelectQuery

        Public Sub New(ByVal query As SelectQuery)
            Me.Query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Return ManagementObjectCollection.Query(Query.ClassName)
        End Function
    End Class

End Namespace
