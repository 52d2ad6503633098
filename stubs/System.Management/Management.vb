' Stand-in for System.Management (WMI), which Mono does not implement. It holds only the members
' that ClsGen.shutdown(parameter) uses and shuts nothing down: invoking a method such as
' Win32Shutdown prints one line with the method's name and the flags it was given.
Public Class ManagementBaseObject
    Private ReadOnly properties As New Dictionary(Of String, Object)

    Default Public Property Item(ByVal propertyName As String) As Object
        Get
            Return properties(propertyName)
        End Get
        Set(ByVal value As Object)
            properties(propertyName) = value
        End Set
    End Property
End Class

Public Class ManagementObject
    Inherits ManagementBaseObject

    Public Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As Object) As ManagementBaseObject
        Console.WriteLine(methodName & " Flags=" & inParameters("Flags"))
        Dim result As New ManagementBaseObject
        result("ReturnValue") = 0
        Return result
    End Function
End Class

Public Class ConnectionOptions
    Public Property EnablePrivileges As Boolean
End Class

Public Class ManagementScope
    Public ReadOnly Property Options As New ConnectionOptions
End Class

''' <summary>A WMI class, such as Win32_OperatingSystem, of which this machine has one instance.</summary>
Public Class ManagementClass
    Inherits ManagementObject

    Public Sub New(ByVal path As String)
    End Sub

    Public ReadOnly Property Scope As New ManagementScope

    Public Sub [Get]()
    End Sub

    Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
        Return New ManagementBaseObject
    End Function

    Public Function GetInstances() As ManagementObject()
        Return New ManagementObject() {New ManagementObject}
    End Function
End Class
