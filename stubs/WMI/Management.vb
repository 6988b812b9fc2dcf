' Stand-in for WMI (System.Management), whose every call throws NotImplementedException under
' Mono. It answers the WQL queries that clsWMI makes, from this machine: the Windows directory
' from the WINDIR environment variable or else the user's home folder, the product UUID from the
' machine id, and the computer name.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly m_className As String

        Public Sub New(ByVal queryString As String)
            Dim words() As String = queryString.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            m_className = words(Array.FindIndex(words, Function(w) w.ToUpper = "FROM") + 1)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            ' Always yields exactly one object of the class named after FROM, ignoring any WHERE
            ' clause, unlike WMI, which returns the instances that match.
            Return New ManagementObjectCollection(New ManagementObject(m_className))
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly m_items As New ArrayList

        Friend Sub New(ByVal item As ManagementObject)
            m_items.Add(item)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_items.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly m_className As String

        Friend Sub New(ByVal className As String)
            m_className = className
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Select Case (m_className & "." & propertyName).ToLower
                    Case "win32_operatingsystem.windowsdirectory"
                        Dim dir As String = Environment.GetEnvironmentVariable("WINDIR")
                        If String.IsNullOrEmpty(dir) Then dir = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                        Return dir
                    Case "win32_computersystemproduct.uuid"
                        For Each idFile As String In New String() {"/etc/machine-id", "/var/lib/dbus/machine-id"}
                            If IO.File.Exists(idFile) Then Return New Guid(IO.File.ReadAllText(idFile).Trim).ToString.ToUpper
                        Next
                        Return Guid.Empty.ToString
                    Case "win32_computersystem.name"
                        Return Environment.MachineName
                End Select
                Throw New ManagementException("Not found")
            End Get
        End Property
    End Class

    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
