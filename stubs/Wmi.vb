' Stand-in for WMI (System.Management), which Mono only throws NotImplementedException for. It
' answers the one query the add-in makes, "select * from Win32_DiskDrive": this machine's disks
' (/sys/block entries backed by a device), each with the serial number the kernel reports.
Namespace System.Management
    Public Class ManagementObjectSearcher
        Private ReadOnly query As String

        Public Sub New(queryString As String)
            query = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim disks As New Global.System.Collections.Generic.List(Of ManagementObject)
            If query.IndexOf("Win32_DiskDrive", Global.System.StringComparison.OrdinalIgnoreCase) >= 0 AndAlso Global.System.IO.Directory.Exists("/sys/block") Then
                Dim names = Global.System.IO.Directory.GetDirectories("/sys/block")
                Global.System.Array.Sort(names, Global.System.StringComparer.Ordinal)
                For Each folder In names
                    If Global.System.IO.Directory.Exists(folder & "/device") Then disks.Add(New ManagementObject(ReadSerial(folder)))
                Next
            End If
            Return New ManagementObjectCollection(disks)
        End Function

        Private Shared Function ReadSerial(dir As String) As String
            For Each file In {dir & "/serial", dir & "/device/serial"}
                If Global.System.IO.File.Exists(file) Then
                    Dim serial = Global.System.IO.File.ReadAllText(file).Trim()
                    If serial <> "" Then Return serial
                End If
            Next
            Return Nothing
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements Global.System.Collections.IEnumerable
        Private ReadOnly items As Global.System.Collections.Generic.List(Of ManagementObject)

        Friend Sub New(items As Global.System.Collections.Generic.List(Of ManagementObject))
            Me.items = items
        End Sub

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly serial As String

        Friend Sub New(serial As String)
            Me.serial = serial
        End Sub

        ''' <summary>
        ''' Only SerialNumber is answered, and any other name gives Nothing here. WMI's
        ''' Win32_DiskDrive also fills properties such as Model and Size.
        ''' </summary>
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                If propertyName = "SerialNumber" Then Return serial
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
