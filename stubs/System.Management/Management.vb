' Stand-in for System.Management (WMI), which throws NotImplementedException under Mono.
' Holds only what LanleTor's clsSecurity.gf_LoadUniqueKey calls, and answers from this machine's
' own identity: Win32_BaseBoard.SerialNumber from /sys/class/dmi/id/board_serial and
' Win32_LogicalDisk.VolumeSerialNumber from /etc/machine-id; Nothing where the file can't be read.
Namespace Global.System.Management
    Public Class ManagementObject
        Private ReadOnly mPath As String

        Public Sub New(ByVal path As String)
            mPath = path
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return mPath
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim sFile As String = Nothing
                If mPath.StartsWith("Win32_BaseBoard") AndAlso propertyName = "SerialNumber" Then sFile = "/sys/class/dmi/id/board_serial"
                If mPath.StartsWith("Win32_LogicalDisk") AndAlso propertyName = "VolumeSerialNumber" Then sFile = "/etc/machine-id"
                Try
                    Dim sValue As String = IO.File.ReadAllText(sFile).Trim()
                    If sValue <> "" Then Return sValue
                Catch ex As Exception
                End Try
                Return Nothing
            End Get
        End Property
    End Class

    Public Class ManagementClass
        Inherits ManagementObject

        Public Sub New(ByVal path As String)
            MyBase.New(path)
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Return New ManagementObjectCollection From {New ManagementObject(Path)}
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class
End Namespace
