Imports VB = Microsoft.VisualBasic
Imports System.Security.Principal
''' <summary>
''' Runs as a small updater window. The command line picks the mode: "new" installs files that were
''' already downloaded, and "search" downloads newer files. The last two or three characters of the
''' command line pick the product, for example "new sv" or "search plr".
''' </summary>
Friend Class Form1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Folder of the running executable, always ending in a backslash, so every path below is built
	''' by plain concatenation such as shomedir &amp; "new".
	''' </summary>
	Dim shomedir As String
	''' <summary>
	''' Returns True only when the current Windows identity is in the built-in Administrators role,
	''' and False when GetCurrent yields Nothing. The error prompt after a failed restore uses it to
	''' pick its wording.
	''' </summary>
	Public Shared Function IsAdministrator() As Boolean
		Dim sCurrentPrincipal As WindowsIdentity = WindowsIdentity.GetCurrent()
		If sCurrentPrincipal Is Nothing Then
			Return False
		End If
		Return (New WindowsPrincipal(sCurrentPrincipal).IsInRole(WindowsBuiltInRole.Administrator))
	End Function
	''' <summary>
	''' Hides the window again on every activation in "search" mode, so the download runs without a
	''' visible form.
	''' </summary>
	Private Sub Form1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		If VB.Left(VB.Command(), 6) = "search" Then Me.Visible = False
	End Sub
	''' <summary>
	''' Picks the mode from the command-line prefix. Each mode starts through a timer, so the work
	''' begins in a Tick only after Load has returned. An empty command line ends the process at
	''' once, and any other text leaves the form open with no timer running.
	''' </summary>
	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If VB.Right(My.Application.Info.DirectoryPath, 1) = "\" Then
			shomedir = My.Application.Info.DirectoryPath
		Else
			shomedir = My.Application.Info.DirectoryPath & "\"
		End If
		If VB.Left(VB.Command(), 3) = "new" Then
			Timer1.Enabled = True
		ElseIf VB.Left(VB.Command(), 6) = "search" Then 
			Timer2.Enabled = True
			Me.Visible = False
		ElseIf VB.Command() = "" Then 
			End
		End If
		
	End Sub
	''' <summary>
	''' Copies every file in shomedir\new over the installed copy and keeps the replaced file in a
	''' backup folder first. If an install copy fails, it restores from that backup. All branches
	''' end the process. The product is chosen by the command-line suffix: "new fd" gives Right(…,2)
	''' = "fd", and only "plr" needs three characters.
	''' </summary>
	Private Sub neww()
		Dim i As Object
		Dim sz As Object
		Dim ss As Object
		' Set False before each file's copy and True once the copy into shomedir succeeds. Restore
		' reads it to decide whether the backup of the failing file is dropped. Later it is reused
		' to hold the administrator check.
		Dim flag As Boolean
		' False during the install pass and True during the second pass, which copies backups
		' back. It turns off the backup step and the deletion of the new folder.
		Dim restoring As Boolean
		flag = False
		restoring = False
		
		If VB.Right(VB.Command(), 2) = "sv" Then Label1.Text = "Обновление программы Zenmetro-Ростверк"
		If VB.Right(VB.Command(), 2) = "bl" Then Label1.Text = "Обновление программы Zenmetro-ЖБК"
		If VB.Right(VB.Command(), 3) = "plr" Then Label1.Text = "Обновление программы Планировщик"
		If VB.Right(VB.Command(), 2) = "fd" Then Label1.Text = "Обновление программы Zenmetro-Фундамент"
		If VB.Right(VB.Command(), 2) = "os" Then Label1.Text = "Обновление программы Zenmetro-Осадка"
        If VB.Right(VB.Command(), 2) = "wl" Then Label1.Text = "Обновление программы Zenmetro-Подпорная стена"
        If VB.Right(VB.Command(), 2) = "tn" Then Label1.Text = "Обновление программы Zenmetro-Тоннель"
        If VB.Right(VB.Command(), 2) = "sp" Then Label1.Text = "Обновление программы Zenmetro-Спецификация"
        If VB.Right(VB.Command(), 2) = "ld" Then Label1.Text = "Обновление программы Zenmetro-Комбинатор нагрузок"

		File1.Path = shomedir & "new"
		File1.Refresh()
		' SkipError resumes at the next statement. This lets MkDir on an existing folder and Kill
		' on an already empty backup folder pass without stopping the update.
		On Error GoTo SkipError
		MkDir(shomedir & "old_$$$_system_zenmetro_no_delete")
		Kill(shomedir & "old_$$$_system_zenmetro_no_delete\*.*")
' Shared copy loop. Restore jumps back here with File1 pointing at the backup folder instead of
' the new folder.
CopyFiles: 
		On Error GoTo UpdateError
		
		Pb1.Minimum = 0
		' With no files listed, the form stays hidden and control falls straight to the restoring
		' check and End.
		If File1.Items.Count >= 1 Then
			Me.Visible = True
			Me.Refresh()
			Pb1.Maximum = File1.Items.Count
			' File1 items are zero-based, while i runs from 1 so that Pb1.Value equals Pb1.Maximum
			' on the last file. For example, 3 files give values 1, 2 and 3.
			For i = 1 To File1.Items.Count
				sz = File1.Items(i - 1)
				Label2.Text = sz
				Label2.Refresh()
				System.Windows.Forms.Application.DoEvents()
				System.Windows.Forms.Application.DoEvents()
				System.Windows.Forms.Application.DoEvents()
				Pb1.Value = i
				' The updater's own executable is never copied, so the running process does not
				' try to overwrite itself.
				If VB.LCase(sz) = "obnov_2005_3.exe" Then
				Else
					ss = sz
					' Files delivered with an "xxx" ending are installed under an "exe" name. For
					' example, "svaya.xxx" gives Left(…, 9-3) = "svaya." & "exe" = "svaya.exe".
					' The source is still read under the original name sz.
					If VB.Right(sz, 3) = "xxx" Then
						ss = VB.Left(sz, VB.Len(sz) - 3) & "exe"
					End If
					' A failed backup is ignored, so a file that is not yet installed can still be
					' added.
					On Error GoTo SkipError
					flag = False
					' Skipped in the restore pass, because the source there is the backup folder
					' itself.
					If Not restoring Then FileCopy(shomedir + ss, shomedir & "old_$$$_system_zenmetro_no_delete\" + ss)
					On Error GoTo UpdateError
					' A failure here goes to UpdateError. In the install pass that leads to
					' Restore, and in the restore pass it ends the process.
					FileCopy(File1.Path & "\" + sz, shomedir + ss)
					flag = True
				End If
			Next 

			' Only after a full install pass is the downloaded update removed. The backup is
			' emptied after either pass.
			If Not restoring Then Kill(shomedir & "new\*.*")
			Kill(shomedir & "old_$$$_system_zenmetro_no_delete\*.*")
			' Relaunches the product matching the command-line suffix. At most one of these suffix
			' checks can match a given command line.
			If VB.Right(VB.Command(), 2) = "sv" Then
				Call Shell(shomedir & "svaya.exe", AppWinStyle.NormalFocus)
			End If
			If VB.Right(VB.Command(), 2) = "fd" Then
				Call Shell(shomedir & "fund.exe", AppWinStyle.NormalFocus)
			End If
			If VB.Right(VB.Command(), 2) = "bl" Then
				Call Shell(shomedir & "Zenmetro-RJS.exe", AppWinStyle.NormalFocus)
			End If
			If VB.Right(VB.Command(), 3) = "plr" Then
				Call Shell(shomedir & "planner.exe", AppWinStyle.NormalFocus)
			End If
			If VB.Right(VB.Command(), 2) = "os" Then
				Call Shell(shomedir & "Osadka.exe", AppWinStyle.NormalFocus)
			End If
            If VB.Right(VB.Command(), 2) = "wl" Then
                Call Shell(shomedir & "wall.exe", AppWinStyle.NormalFocus)
            End If
            If VB.Right(VB.Command(), 2) = "tn" Then
                Call Shell(shomedir & "tonnel.exe", AppWinStyle.NormalFocus)
            End If
            If VB.Right(VB.Command(), 2) = "sp" Then
                Call Shell(shomedir & "spec.exe", AppWinStyle.NormalFocus)
            End If
            If VB.Right(VB.Command(), 2) = "ld" Then
                Call Shell(shomedir & "loads.exe", AppWinStyle.NormalFocus)
            End If
		End If

        ' Reached only after a restore pass. flag is overwritten with the administrator check, and
        ' the two branches differ only in the prompt text before offering to delete the downloaded
        ' update.
        If restoring Then
            flag = IsAdministrator()
            If flag = True Then
                i = MsgBox("При обновлении программы возникла ошибка ! Удалить загруженное обновление ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Обновление программы")
                If i = MsgBoxResult.Yes Then
                    Kill(shomedir & "new\*.*")
                    i = MsgBox("Обновление удалено.", MsgBoxStyle.Information, "Обновление программы")
                End If
            End If
            If flag = False Then
                i = MsgBox("При обновлении программы возникла ошибка ! Попробуйте повторить операцию, запустив программу с правами администратора. Удалить загруженное обновление ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Обновление программы")
                If i = MsgBoxResult.Yes Then
                    Kill(shomedir & "new\*.*")
                    i = MsgBox("Обновление удалено.", MsgBoxStyle.Information, "Обновление программы")
                End If
            End If
        End If
        End
' Entered from ServerUnreachable or from the end of CheckServer, with SkipError active, so a
' failed Kill or Path change does not stop the restore.
Restore: 
        On Error GoTo SkipError
        ' When the current file's copy did not finish, its backup is deleted, so the restore pass
        ' does not copy that file back.
        If Not flag Then Kill(shomedir & "old_$$$_system_zenmetro_no_delete\" + ss)
        restoring = True
        ' The second pass lists the backup folder. With restoring True, the loop copies backups
        ' straight into shomedir under the same names.
        File1.Path = shomedir & "old_$$$_system_zenmetro_no_delete"
        File1.Refresh()

        If VB.Right(VB.Command(), 2) = "sv" Then
            Label1.Text = "Восстановление программы Zenmetro-Ростверк"
        End If
        If VB.Right(VB.Command(), 2) = "fd" Then
            Label1.Text = "Восстановление программы Zenmetro-Фундамент"
        End If
        If VB.Right(VB.Command(), 2) = "bl" Then
            Label1.Text = "Восстановление программы Zenmetro-ЖБК"
        End If
        If VB.Right(VB.Command(), 3) = "plr" Then
            Label1.Text = "Восстановление программы Планировщик"
        End If
        If VB.Right(VB.Command(), 2) = "os" Then
            Label1.Text = "Восстановление программы Zenmetro-Осадка"
        End If
        If VB.Right(VB.Command(), 2) = "wl" Then
            Label1.Text = "Восстановление программы Zenmetro-Подпорная стена"
        End If
        If VB.Right(VB.Command(), 2) = "tn" Then
            Label1.Text = "Восстановление программы Zenmetro-Тоннель"
        End If
        If VB.Right(VB.Command(), 2) = "sp" Then
            Label1.Text = "Восстановление программы Zenmetro-Спецификация"
        End If
        If VB.Right(VB.Command(), 2) = "ld" Then
            Label1.Text = "Восстановление программы Zenmetro-Комбинатор нагрузок"
        End If
        ' Re-runs the copy loop for the restore pass.
        GoTo CopyFiles
        Resume Next
' Reached from UpdateError during the install pass. It points File1 at the product's folder on the
' network share. If that fails, ServerUnreachable shows its own message; otherwise a generic error
' is shown. Both paths continue to Restore.
CheckServer: 
        On Error GoTo ServerUnreachable
        If VB.Right(VB.Command(), 2) = "sv" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_свайных_кустов_и_ростверков"
        End If
        If VB.Right(VB.Command(), 2) = "fd" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_отдельностоящих_фундаментов"
        End If
        If VB.Right(VB.Command(), 2) = "bl" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\рукопашный_расчет_железобетонных_сечений"
        End If
        If VB.Right(VB.Command(), 3) = "plr" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\planner"
        End If
        If VB.Right(VB.Command(), 2) = "os" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\вычисление_осадки_и_крена_фундамента"
        End If
        If VB.Right(VB.Command(), 2) = "wl" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_подпорных_стен"
        End If
        If VB.Right(VB.Command(), 2) = "tn" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_тоннелей"
        End If
        If VB.Right(VB.Command(), 2) = "sp" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\автоматическая_спецификация"
        End If
        If VB.Right(VB.Command(), 2) = "ld" Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\Комбинатор_нагрузок"
        End If
        File1.Refresh()

        i = MsgBox("Ошибка при обновление данных !", MsgBoxStyle.Critical, "Обновление программы")
        
        GoTo Restore
' Central handler for copy failures. Resume is needed to leave the active handler so that the next
' On Error target can trap errors again; a plain GoTo would keep the handler active.
UpdateError: 
        If Not restoring Then Resume CheckServer
        If restoring Then
            i = MsgBox("Ошибка при восстановлении предыдущей версии программы !", MsgBoxStyle.Critical, "Обновление программы")
            End
        End If
        Resume Next
' Ignores the error and continues with the statement after the one that failed.
SkipError: 
        Resume Next
' Tells the user that a restore follows, then resumes at Restore, which also clears the active
' error.
ServerUnreachable: 
        i = MsgBox("Ошибка при обновление данных ! Программа выполнит восстановление предыдущей версии программы.", MsgBoxStyle.Critical, "Обновление программы")
        Resume Restore
	End Sub
	''' <summary>
	''' Turns the timer off before the work so the Tick runs only once; neww then ends the process.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Timer1.Enabled = False
		neww()
	End Sub
	''' <summary>
	''' One-shot, like Timer1_Tick; ser ends the process on every path.
	''' </summary>
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		Timer2.Enabled = False
		ser()
	End Sub
	''' <summary>
	''' Downloads the chosen product's files from its folder on the network share into shomedir\new,
	''' which neww later installs from. A download happens only when the server's main executable
	''' has a timestamp different from the local one. Any error, such as a missing file or an absent
	''' new folder, jumps to Done and stops the remaining copies.
	''' </summary>
	Private Sub ser()
		Dim ssj As Object
		Dim ss As Object
		Dim si As Object
		Dim s As Object
		Dim sz As Object
		Dim sj As Object
		On Error GoTo Done
		' AndAlso makes FileDateTime run only for the matching suffix, so other products' files
		' are never touched. Equal timestamps copy nothing, while any difference, older or newer,
		' triggers the copy.
		If VB.Right(VB.Command(), 2) = "sv" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_свайных_кустов_и_ростверков\svaya.exe") <> FileDateTime(shomedir & "svaya.exe") Then
			File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_свайных_кустов_и_ростверков"
			File1.Refresh()
			' Copies every file listed in the share folder, not only the executable, keeping each
			' file's name under new.
			For ssj = 1 To File1.Items.Count
				si = File1.Items(ssj - 1)
				FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_свайных_кустов_и_ростверков\" + si, shomedir & "new\" + si)
			Next 
		End If
		If VB.Right(VB.Command(), 2) = "fd" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_отдельностоящих_фундаментов\fund.exe") <> FileDateTime(shomedir & "fund.exe") Then
			File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_отдельностоящих_фундаментов"
			File1.Refresh()
			For ssj = 1 To File1.Items.Count
				ss = File1.Items(ssj - 1)
				FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_отдельностоящих_фундаментов\" + ss, shomedir & "new\" + ss)
			Next 
		End If
		If VB.Right(VB.Command(), 2) = "bl" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\рукопашный_расчет_железобетонных_сечений\zenmetro-rjs.exe") <> FileDateTime(shomedir & "zenmetro-rjs.exe") Then
			File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\рукопашный_расчет_железобетонных_сечений"
			File1.Refresh()
			For ssj = 1 To File1.Items.Count
				sz = File1.Items(ssj - 1)
				FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\рукопашный_расчет_железобетонных_сечений\" + sz, shomedir & "new\" + sz)
			Next 
		End If
		If VB.Right(VB.Command(), 3) = "plr" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\planner\planner.exe") <> FileDateTime(shomedir & "planner.exe") Then
			File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\planner"
			File1.Refresh()
			For ssj = 1 To File1.Items.Count
				s = File1.Items(ssj - 1)
				FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\planner\" + s, shomedir & "new\" + s)
			Next 
		End If
		If VB.Right(VB.Command(), 2) = "os" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\вычисление_осадки_и_крена_фундамента\Osadka.exe") <> FileDateTime(shomedir & "Osadka.exe") Then
			File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\вычисление_осадки_и_крена_фундамента"
			File1.Refresh()
			For ssj = 1 To File1.Items.Count
				sj = File1.Items(ssj - 1)
				FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\вычисление_осадки_и_крена_фундамента\" + sj, shomedir & "new\" + sj)
			Next 
		End If
        If VB.Right(VB.Command(), 2) = "wl" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_подпорных_стен\wall.exe") <> FileDateTime(shomedir & "wall.exe") Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_подпорных_стен"
            File1.Refresh()
            For ssj = 1 To File1.Items.Count
                sz = File1.Items(ssj - 1)
                FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_подпорных_стен\" + sz, shomedir & "new\" + sz)
            Next
        End If
        If VB.Right(VB.Command(), 2) = "tn" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_тоннелей\tonnel.exe") <> FileDateTime(shomedir & "tonnel.exe") Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\расчет_тоннелей"
            File1.Refresh()
            For ssj = 1 To File1.Items.Count
                si = File1.Items(ssj - 1)
                FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\расчет_тоннелей\" + si, shomedir & "new\" + si)
            Next
        End If
        If VB.Right(VB.Command(), 2) = "sp" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\автоматическая_спецификация\spec.exe") <> FileDateTime(shomedir & "spec.exe") Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\автоматическая_спецификация"
            File1.Refresh()
            For ssj = 1 To File1.Items.Count
                ss = File1.Items(ssj - 1)
                FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\автоматическая_спецификация\" + ss, shomedir & "new\" + ss)
            Next
        End If
        If VB.Right(VB.Command(), 2) = "ld" AndAlso FileDateTime("\\fileserver.example\Обновление_программ_ZENMETRO\Комбинатор_нагрузок\loads.exe") <> FileDateTime(shomedir & "loads.exe") Then
            File1.Path = "\\fileserver.example\Обновление_программ_ZENMETRO\Комбинатор_нагрузок"
            File1.Refresh()
            For ssj = 1 To File1.Items.Count
                ss = File1.Items(ssj - 1)
                FileCopy("\\fileserver.example\Обновление_программ_ZENMETRO\Комбинатор_нагрузок\" + ss, shomedir & "new\" + ss)
            Next
        End If
' The normal path and the error path both end here, so the process exits after one check.
Done: 
        End
	End Sub
End Class
