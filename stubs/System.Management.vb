' Stand-in for WMI (System.Management), whose Mono build throws NotImplementedException: answers
' the processorId of Win32_processor from this machine's /proc/cpuinfo, as the CPUID feature
' flags (EDX) and signature (EAX) of leaf 1, in hexadecimal.
Namespace Global.System.Management

    Public Class SelectQuery
        Public ReadOnly ClassName As String

        ''' <summary>
        ''' The argument is kept only as a class name, unlike System.Management's SelectQuery, which
        ''' also takes a whole WQL statement; such a statement would be stored as it stands here and
        ''' match nothing in Get.
        ''' </summary>
        Public Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub
    End Class

    Public Class ManagementObject
        Private ReadOnly m_Properties As Collections.Generic.Dictionary(Of String, Object)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' A name that is not a property throws KeyNotFoundException here, where
                ' System.Management throws a ManagementException.
                Return m_Properties(propertyName)
            End Get
        End Property

        Friend Sub New(ByVal properties As Collections.Generic.Dictionary(Of String, Object))
            m_Properties = properties
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        ' The bits of CPUID leaf 1's EDX, lowest first, by their names in /proc/cpuinfo's flags.
        Private Const EdxFlags As String = "fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe"
        Private ReadOnly m_Query As SelectQuery

        Public Sub New(ByVal query As SelectQuery)
            m_Query = query
        End Sub

        ''' <summary>One object for each processor of Win32_processor; none for another class.</summary>
        Public Function [Get]() As Collections.Generic.List(Of ManagementObject)
            Dim result As New Collections.Generic.List(Of ManagementObject)
            If Not String.Equals(m_Query.ClassName, "Win32_processor", StringComparison.OrdinalIgnoreCase) Then Return result
            Dim fields As New Collections.Generic.Dictionary(Of String, String)
            For Each line As String In IO.File.ReadAllLines("/proc/cpuinfo")
                Dim colon As Integer = line.IndexOf(":"c)
                If colon > 0 Then fields(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
                If line.Trim() = "" AndAlso fields.Count > 0 Then
                    result.Add(Processor(fields))
                    fields = New Collections.Generic.Dictionary(Of String, String)
                End If
            Next
            If fields.Count > 0 Then result.Add(Processor(fields))
            Return result
        End Function

        Private Shared Function Processor(ByVal fields As Collections.Generic.Dictionary(Of String, String)) As ManagementObject
            Dim family As Integer = CInt(Val(Field(fields, "cpu family")))
            Dim model As Integer = CInt(Val(Field(fields, "model")))
            Dim baseFamily As Integer = Math.Min(family, 15)
            Dim signature As Integer = CInt(Val(Field(fields, "stepping"))) Or ((model And 15) << 4) Or (baseFamily << 8) Or ((model >> 4) << 16) Or ((family - baseFamily) << 20)
            Dim flags As New Collections.Generic.HashSet(Of String)(Field(fields, "flags").Split(" "c))
            Dim features As Long = 0
            Dim names As String() = EdxFlags.Split(" "c)
            For bit As Integer = 0 To names.Length - 1
                If flags.Contains(names(bit)) Then features = features Or (1L << bit)
            Next
            Dim properties As New Collections.Generic.Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            properties("processorId") = features.ToString("X8") & signature.ToString("X8")
            Return New ManagementObject(properties)
        End Function

        Private Shared Function Field(ByVal fields As Collections.Generic.Dictionary(Of String, String), ByVal name As String) As String
            Dim value As String = Nothing
            If fields.TryGetValue(name, value) Then Return value
            Return ""
        End Function
    End Class

End Namespace
