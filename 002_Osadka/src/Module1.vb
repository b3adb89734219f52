Module Module1
    ' The program's folder with a trailing "\", where the agreement keeps its registration file.
    Public sdir_ As String = If(Right(My.Application.Info.DirectoryPath, 1) = "\", My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath & "\")
End Module
