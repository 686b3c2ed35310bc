' Stand-in for Windows' WMI (System.Management), which Mono does not implement. It answers the
' forms' one query, the removable drives (Win32_LogicalDisk, DriveType 2): each folder named in the
' environment variable FINDPC_REMOVABLE_DRIVES, separated by the path separator, is one drive, and
' that folder is its DeviceID.

Public Class ManagementObjectSearcher

    Public Sub New(scope As String, query As String)
    End Sub

    Public Function [Get]() As IEnumerable(Of ManagementObject)
        Dim strDrives As String = If(Environment.GetEnvironmentVariable("FINDPC_REMOVABLE_DRIVES"), "")
        Return strDrives.Split({IO.Path.PathSeparator}, StringSplitOptions.RemoveEmptyEntries).
            Select(Function(strDrive) New ManagementObject(strDrive)).ToList()
    End Function

End Class

Public Class ManagementObject

    Private ReadOnly mdicProperties As New Dictionary(Of String, Object)

    Friend Sub New(strDeviceID As String)
        mdicProperties.Add("DeviceID", strDeviceID)
    End Sub

    Public Function GetPropertyValue(propertyName As String) As Object
        Return mdicProperties(propertyName)
    End Function

End Class
