''' <summary>
''' Reads this computer's Windows directory, product UUID and name through WMI.
''' </summary>
Public Class clsWMI

    ''' <summary>
    ''' Runs a WQL query for one property of a WMI class and returns that property of the first
    ''' object as text, or "" when the query yields no objects.
    ''' </summary>
    Private Function QueryFirst(ByVal wmiClass As String, ByVal propertyName As String) As String
        Dim searcher As New ManagementObjectSearcher("SELECT " & propertyName & " FROM " & wmiClass)
        For Each mo As ManagementObject In searcher.Get()
            ' Returning inside the loop means only the first instance is read and any further ones
            ' are ignored.
            Return mo(propertyName).ToString & ""
        Next
        Return ""
    End Function

    Public ReadOnly Property WindowsDirectory() As String
        Get
            Return QueryFirst("Win32_OperatingSystem", "WindowsDirectory")
        End Get
    End Property

    Public ReadOnly Property UUID() As String
        Get
            Return QueryFirst("Win32_ComputerSystemProduct", "UUID")
        End Get
    End Property

    Public ReadOnly Property ComputerName() As String
        Get
            Return QueryFirst("Win32_ComputerSystem", "Name")
        End Get
    End Property

End Class
