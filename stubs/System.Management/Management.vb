' Stand-in for WMI's System.Management, which Mono does not implement: only the members that
' hdTEMPLogger calls. The repository is a folder named by the environment variable WMI_DIR:
' namespace folders (root/WMI), then a folder for the class named in the query's From clause,
' one folder per instance (enumerated in name order), one file per property whose bytes are
' its value, e.g. $WMI_DIR/root/WMI/MSStorageDriver_FailurePredictData/0/VendorSpecific.
Imports System.IO

Public Class ManagementScope
    Friend ReadOnly Folder As String

    Public Sub New(ByVal path As String)
        Folder = IO.Path.Combine(Environment.GetEnvironmentVariable("WMI_DIR"), path.Replace("\"c, IO.Path.DirectorySeparatorChar))
    End Sub

    Public Sub Connect()
        If Not Directory.Exists(Folder) Then Throw New DirectoryNotFoundException("Invalid namespace: " & Folder)
    End Sub
End Class

Public Class ObjectQuery
    Friend ReadOnly ClassName As String

    Public Sub New(ByVal query As String)
        Dim words() As String = query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        ClassName = words(Array.FindIndex(words, Function(w) String.Equals(w, "From", StringComparison.OrdinalIgnoreCase)) + 1)
    End Sub
End Class

Public Class ManagementObjectSearcher
    Private ReadOnly scope As ManagementScope
    Private ReadOnly query As ObjectQuery

    Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
        Me.scope = scope
        Me.query = query
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        Dim instances() As String = Directory.GetDirectories(Path.Combine(scope.Folder, query.ClassName))
        Array.Sort(instances, StringComparer.Ordinal)
        Return New ManagementObjectCollection(Array.ConvertAll(instances, Function(folder) New ManagementObject(folder)))
    End Function

    ' The stand-in holds nothing open, so there is nothing to release.
    Public Sub Dispose()
    End Sub
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable

    Private ReadOnly objects() As ManagementObject

    Friend Sub New(ByVal objects() As ManagementObject)
        Me.objects = objects
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return objects.GetEnumerator()
    End Function

    Public Sub Dispose()
    End Sub
End Class

Public Class ManagementObject
    Private ReadOnly folder As String

    Friend Sub New(ByVal folder As String)
        Me.folder = folder
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Return File.ReadAllBytes(Path.Combine(folder, propertyName))
        End Get
    End Property
End Class
