''' <summary>
''' The updater as a user starts it, "mono obnov_2005_3.exe ARG" in its installed folder, here a
''' folder of the test's own; the file server's folder is the local path that Mono maps it to.
''' </summary>
Public Class UpdaterTests
    Implements IDisposable

    Private Const Server As String = "/fileserver.example/Обновление_программ_ZENMETRO/вычисление_осадки_и_крена_фундамента"
    ''' <summary>
    ''' The test build's output folder, which holds both Osadka.exe and obnov_2005_3.exe.
    ''' </summary>
    Private ReadOnly built As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test installs into a fresh temp folder,
    ''' with "new" inside it for the updates that the updater fetches or applies.
    ''' </summary>
    Private ReadOnly install As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly updates As String = Directory.CreateDirectory(Path.Combine(install, "new")).FullName

    ''' <summary>
    ''' The installed Osadka.exe starts as the text "old", so any replacement shows in its content.
    ''' </summary>
    Public Sub New()
        File.Copy(Path.Combine(built, "obnov_2005_3.exe"), Path.Combine(install, "obnov_2005_3.exe"))
        File.WriteAllText(Path.Combine(install, "Osadka.exe"), "old")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(install, True)
    End Sub

    Private Sub Updater(ByVal argument As String)
        ' The updater runs with the install folder as its working directory, and the argument
        ' chooses what it does.
        Dim info As New ProcessStartInfo("mono", "obnov_2005_3.exe " & argument) With {.WorkingDirectory = install, .UseShellExecute = False}
        ' MONO_IOMAP=all has Mono accept "\" separators and match file names in any case, which
        ' the updater's Windows-style paths need.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using updating As Process = Process.Start(info)
            ' A user answers its message boxes with OK or Yes. xdotool matches names in any case, so
            ' the soil table's "ok" button, left on the display by a test of Osadka, is passed over.
            Dim answering As Date = Now.AddSeconds(30)
            ' Polls every half second, pressing matching buttons, until the updater ends or 30
            ' seconds pass.
            While Not updating.WaitForExit(500) AndAlso Now < answering
                ' xdotool prints one window ID per line.
                For Each window As String In Xdotool("search --onlyvisible --name ^(OK|Yes)$").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    If {"OK", "Yes"}.Contains(Xdotool("getwindowname " & window).Trim()) Then Xdotool("key --window " & window & " space")
                Next
            End While
            ' Whether the updater ended is read before the kill, so a hung updater fails the test
            ' instead of passing once killed.
            Dim ended As Boolean = updating.HasExited
            If Not ended Then updating.Kill()
            Assert.True(ended, "the updater doesn't end")
        End Using
    End Sub

    Private Shared Function Xdotool(ByVal arguments As String) As String
        ' Reading the output to its end waits for xdotool to finish.
        Using running As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return running.StandardOutput.ReadToEnd()
        End Using
    End Function

    ''' <summary>The processes running the installed Osadka.exe, ended once counted.</summary>
    Private Function StartedPrograms() As Integer
        Dim count As Integer = 0
        ' Each numeric folder in /proc is a process whose cmdline holds its arguments; the updater
        ' starts the program by a path with "\" after the install folder.
        For Each folder As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            If Integer.TryParse(Path.GetFileName(folder), pid) Then
                ' A process that ends while it is being read raises an IOException and is skipped.
                Try
                    If File.ReadAllText(Path.Combine(folder, "cmdline")).Contains(install & "\Osadka.exe") Then
                        ' Killing each match keeps the started program from outliving the test.
                        Process.GetProcessById(pid).Kill()
                        count += 1
                    End If
                Catch ex As IOException
                End Try
            End If
        Next
        Return count
    End Function

    <Fact>
    Public Sub SearchCopiesTheServerFolderIntoNewWhenTheProgramsDateDiffers()
        Directory.CreateDirectory(Server)
        File.WriteAllText(Path.Combine(Server, "Osadka.exe"), "v2")
        File.WriteAllText(Path.Combine(Server, "grunt.dat"), "v2")
        Dim serverDate As New Date(2026, 12, 1, 10, 0, 0)
        File.SetLastWriteTime(Path.Combine(Server, "Osadka.exe"), serverDate)
        ' The same write time on both sides means that search copies nothing.
        File.SetLastWriteTime(Path.Combine(install, "Osadka.exe"), serverDate)
        Updater("searchos")
        Assert.Empty(Directory.GetFiles(updates))

        ' With the local program a day older, search copies every server file, contents included,
        ' into new.
        File.SetLastWriteTime(Path.Combine(install, "Osadka.exe"), serverDate.AddDays(-1))
        Updater("searchos")
        For Each served As String In Directory.GetFiles(Server)
            Assert.Equal(File.ReadAllText(served), File.ReadAllText(Path.Combine(updates, Path.GetFileName(served))))
        Next
    End Sub

    <Fact>
    Public Sub NewReplacesEachFileEmptiesItsFoldersAndStartsTheProgram()
        File.WriteAllText(Path.Combine(install, "grunt.dat"), "old")
        File.Copy(Path.Combine(built, "Osadka.exe"), Path.Combine(updates, "Osadka.xxx"))
        File.WriteAllText(Path.Combine(updates, "grunt.dat"), "new")
        File.WriteAllText(Path.Combine(updates, "obnov_2005_3.exe"), "new")
        ' After newos, Osadka.xxx has become Osadka.exe, grunt.dat is the new one, the running
        ' updater is left as built, new and the backup folder are empty, and one program has
        ' started.
        Updater("newos")
        Assert.Equal(File.ReadAllBytes(Path.Combine(built, "Osadka.exe")), File.ReadAllBytes(Path.Combine(install, "Osadka.exe")))
        Assert.Equal("new", File.ReadAllText(Path.Combine(install, "grunt.dat")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(built, "obnov_2005_3.exe")), File.ReadAllBytes(Path.Combine(install, "obnov_2005_3.exe")))
        Assert.Empty(Directory.GetFiles(updates))
        Assert.Empty(Directory.GetFiles(Path.Combine(install, "old_$$$_system_zenmetro_no_delete")))
        Assert.Equal(1, StartedPrograms())
    End Sub

    <Fact>
    Public Sub NewRestoresTheBackedUpFilesWhenACopyFails()
        Directory.CreateDirectory(Server)
        ' The installed program is the built one and grunt.dat holds "old", so a rollback shows in
        ' both.
        File.Copy(Path.Combine(built, "Osadka.exe"), Path.Combine(install, "Osadka.exe"), True)
        File.WriteAllText(Path.Combine(install, "grunt.dat"), "old")
        File.WriteAllText(Path.Combine(updates, "Osadka.xxx"), "new")
        File.WriteAllText(Path.Combine(updates, "grunt.dat"), "new")
        File.WriteAllText(Path.Combine(updates, "zz.dat"), "new")
        ' zz.dat can neither be backed up nor replaced where a folder stands (Mono would copy into
        ' the folder, so it holds one of the same name).
        Directory.CreateDirectory(Path.Combine(install, "zz.dat", "zz.dat"))
        ' The copy of zz.dat fails, so the updater puts back the backed-up program and grunt.dat
        ' and still starts the program once.
        Updater("newos")
        Assert.Equal(File.ReadAllBytes(Path.Combine(built, "Osadka.exe")), File.ReadAllBytes(Path.Combine(install, "Osadka.exe")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(install, "grunt.dat")))
        Assert.Equal(1, StartedPrograms())
    End Sub

    <Fact>
    Public Sub WithoutAnArgumentOrAnUpdateItEndsAtOnce()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Updater("")
        ' With no argument the updater ends at once; 2.9 seconds leaves room for Mono's start and
        ' the half-second polling.
        Assert.InRange(watch.ElapsedMilliseconds, 0, 2900)
        ' With new empty, newos changes nothing and starts no program.
        Updater("newos")
        Assert.Equal("old", File.ReadAllText(Path.Combine(install, "Osadka.exe")))
        Assert.Equal(0, StartedPrograms())
    End Sub
End Class
