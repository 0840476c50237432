' Stand-in for WMI (System.Management), which Mono leaves unimplemented. The build compiles
' it in place of the real assembly where the program is not built on Windows. It holds only
' what GetCPUId calls: the class Win32_Processor, whose one instance has the ProcessorId of
' this machine, read from /etc/machine-id.
Namespace Global.System.Management

    Public Class ManagementClass

        Public Sub New(ByVal path As String)
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Dim processor As New ManagementObject
            processor.Values("ProcessorId") = IO.File.ReadAllText("/etc/machine-id").Trim()
            Return New ManagementObjectCollection From {processor}
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Friend ReadOnly Values As New Dictionary(Of String, Object)

        Public ReadOnly Property Properties(ByVal propertyName As String) As PropertyData
            Get
                Return New PropertyData With {.Value = Values(propertyName)}
            End Get
        End Property
    End Class

    Public Class PropertyData
        Public Property Value As Object
    End Class
End Namespace
