' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not
' to be had here: only the members that the updater and the soil table call.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>A list box of the names of the files in Path that match Pattern.</summary>
    Public Class FileListBox
        Inherits System.Windows.Forms.ListBox

        Private m_Path As String = System.IO.Directory.GetCurrentDirectory()
        Private m_Pattern As String = "*.*"

        ''' <summary>Setting a folder that doesn't exist raises an error and keeps the old one.</summary>
        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                If Not System.IO.Directory.Exists(value) Then
                    Throw New System.IO.DirectoryNotFoundException("Path not found: " & value)
                End If
                m_Path = value
                Refresh()
            End Set
        End Property

        Public Property Pattern() As String
            Get
                Return m_Pattern
            End Get
            Set(ByVal value As String)
                m_Pattern = value
            End Set
        End Property

        ''' <summary>Reads the file names of Path anew, in alphabetical order.</summary>
        Public Overrides Sub Refresh()
            Dim names As New System.Collections.Generic.List(Of String)
            For Each file As String In System.IO.Directory.GetFiles(m_Path, m_Pattern)
                names.Add(System.IO.Path.GetFileName(file))
            Next
            names.Sort(System.StringComparer.OrdinalIgnoreCase)
            Items.Clear()
            Items.AddRange(names.ToArray())
            MyBase.Refresh()
        End Sub
    End Class

    Public Module Support
        Public Function Format(ByVal Expression As Object, ByVal Style As String) As String
            Return Strings.Format(Expression, Style)
        End Function
    End Module

End Namespace
