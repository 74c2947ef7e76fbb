' Stand-in for WMI (System.Management), which Windows has and Mono does not. It answers the WQL
' queries "SELECT * | Prop,Prop FROM Class [WHERE Prop = 'text']" from the description of the
' stand-in Windows machine: the folder named by the environment variable STANDIN_WMI holds one
' file per namespace and class, e.g. root/cimv2/win32_operatingsystem.txt (names in lower case),
' with one instance per block of "Property=Value" lines and a blank line between blocks.
' Values are returned as text; property names and compared values ignore case, as in WMI.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly mScope As String
        Private ReadOnly mQuery As String

        Public Sub New(scope As String, queryString As String)
            mScope = scope
            mQuery = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim lMatch = Regex.Match(mQuery, "^\s*SELECT\s+(?<props>.+?)\s+FROM\s+(?<class>\w+)(\s+WHERE\s+(?<key>\w+)\s*=\s*'(?<value>(\\.|[^'\\])*)')?\s*$", RegexOptions.IgnoreCase)
            If Not lMatch.Success Then Throw New ArgumentException("Invalid query: " & mQuery)
            Dim lFile = Path.Combine(Environment.GetEnvironmentVariable("STANDIN_WMI"),
                                     (mScope.Replace("\", "/") & "/" & lMatch.Groups("class").Value & ".txt").ToLowerInvariant())
            If Not File.Exists(lFile) Then Throw New ArgumentException("Invalid class: " & mScope & ":" & lMatch.Groups("class").Value)
            Dim lProps = lMatch.Groups("props").Value.Split(","c).Select(Function(p) p.Trim()).ToList()
            Dim lValue = Regex.Replace(lMatch.Groups("value").Value, "\\(.)", "$1")

            Dim lResult As New List(Of ManagementObject)
            For Each lBlock In Regex.Split(File.ReadAllText(lFile).Replace(vbCr, ""), "\n\s*\n")
                Dim lInstance As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each lLine In lBlock.Split(vbLf(0))
                    Dim i = lLine.IndexOf("="c)
                    If i > 0 Then lInstance(lLine.Substring(0, i).Trim()) = lLine.Substring(i + 1)
                Next
                If lInstance.Count = 0 Then Continue For
                If lMatch.Groups("key").Success AndAlso
                   Not (lInstance.ContainsKey(lMatch.Groups("key").Value) AndAlso
                        String.Equals(lInstance(lMatch.Groups("key").Value), lValue, StringComparison.OrdinalIgnoreCase)) Then Continue For
                If lProps(0) <> "*" Then
                    lInstance = lInstance.Where(Function(p) lProps.Contains(p.Key, StringComparer.OrdinalIgnoreCase)).
                        ToDictionary(Function(p) p.Key, Function(p) p.Value, StringComparer.OrdinalIgnoreCase)
                End If
                lResult.Add(New ManagementObject(lInstance))
            Next
            Return New ManagementObjectCollection(lResult)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly mObjects As List(Of ManagementObject)

        Friend Sub New(objects As List(Of ManagementObject))
            mObjects = objects
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mObjects.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly mProperties As Dictionary(Of String, Object)

        Friend Sub New(properties As Dictionary(Of String, Object))
            mProperties = properties
        End Sub

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                If Not mProperties.ContainsKey(propertyName) Then Throw New ArgumentException("Not found: " & propertyName)
                Return mProperties(propertyName)
            End Get
        End Property
    End Class

End Namespace
