' Lets the user choose installed Windows language packs to remove, then hands the removal to
' lpksetup. On load it reads the user's preferred UI language from the registry and locks that
' checkbox. It then writes and runs an elevated PowerShell script that lists installed language
' tags into a text file, waits for the script to delete itself, and reads that file. Any language
' missing from the file is disabled, and each installed one adds a clause to a PowerShell command
' that rebuilds the user language list. Remove depends on the fields PSsetLangList and
' SelectedLanguages that load builds up: it strips the checked languages from the command,
' optionally runs it, and launches lpksetup with the checked tags.
Imports Microsoft.Win32
Public Class LangPackCleanupForm

    ''' <summary>
    ''' UserLang is set in Load to the lower-cased first five characters of the first preferred UI
    ''' language, or "unknown". UserName comes from the %UserName% environment variable.
    ''' </summary>
    Public UserLang, UserName As String
    ''' <summary>
    ''' Captured when the form is constructed, so both paths depend on the working directory at
    ''' launch, not on where the executable lives. LANG_FILE sits in the parent directory and
    ''' PS_FILE in the directory itself.
    ''' </summary>
    Public CWD As String = System.IO.Directory.GetCurrentDirectory()
    Public LANG_FILE As String = CWD & "\..\InstalledLangPacks.txt"
    Private PS_FILE As String = CWD & "\CheckInstalledLangPacks.ps1"
    ''' <summary>
    ''' Holds the lines of LANG_FILE joined and lower-cased, such as "03: en-us de-de fr-fr". Load
    ''' and All treat a length over 3 as proof that the list was read.
    ''' </summary>
    Public InstalledLanguages As String = ""
    ''' <summary>
    ''' Argument tail for lpksetup. Remove appends each checked tag plus a space, so two checked
    ''' boxes give " /u &lt;tag1&gt; &lt;tag2&gt; ", which goes after the /f or /r switch.
    ''' </summary>
    Public SelectedLanguages As String = " /u "
    ''' <summary>
    ''' PowerShell text built in stages. Load adds the first language and one "; $L.Add(...)" clause
    ''' per installed language. Remove deletes the clauses of checked languages before the text is
    ''' written to the script.
    ''' </summary>
    Public PSsetLangList As String = " $L = New-WinUserLanguageList "
    ''' <summary>
    ''' When set, Load and Remove show the intermediate strings in message boxes.
    ''' </summary>
    Public debug_ As Boolean = False

    ''' <summary>
    ''' Returns True when any of the ten language boxes is checked. The All box is not counted.
    ''' Every CheckedChanged handler uses this to enable or disable Remove.
    ''' </summary>
    Public Function IsSomethingChecked() As Boolean
        Dim CanRemove As Boolean = False
        If Chinese.CheckState = CheckState.Checked _
            Or French.CheckState = CheckState.Checked _
            Or German.CheckState = CheckState.Checked _
            Or Italian.CheckState = CheckState.Checked _
            Or Japanese.CheckState = CheckState.Checked _
            Or Korean.CheckState = CheckState.Checked _
            Or Portuguese.CheckState = CheckState.Checked _
            Or Russian.CheckState = CheckState.Checked _
            Or Spanish.CheckState = CheckState.Checked _
            Or Thai.CheckState = CheckState.Checked Then
            CanRemove = True
        End If
        IsSomethingChecked = CanRemove
    End Function
    ''' <summary>
    ''' Runs the whole discovery sequence once. It sets the labels from the registry language,
    ''' writes the listing script, launches it elevated, polls until it finishes, then enables or
    ''' disables each box from the result.
    ''' </summary>
    Private Sub LangPackCleanup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objShell As Object = CreateObject("WScript.Shell")
        Err.Clear()
        ' The title and the administrator warning below are set only when Err.Number is still 0
        ' after this late-bound call.
        UserName = objShell.ExpandEnvironmentStrings("%UserName%")
        objShell = Nothing
        If Err.Number = 0 Then
            ' The comparison is case-sensitive, and any other name only triggers the warning;
            ' loading continues either way.
            If UserName <> "Administrator" Then
                MsgBox("To run this utility properly, it is recommended to log in as local Administrator! You are currently logged in as user " & UserName & ".", vbExclamation, "Deploy8 Language Pack Cleanup Utility")
            End If
            CleanupLangList.Text = "Cleanup " & UserName & "'s Language List"
        End If

        ' Opened read-only. The value is read before the key is closed further down, whatever
        ' branch runs.
        Dim _RegKey_ As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")
        If Not _RegKey_ Is Nothing Then
            If Not _RegKey_.GetValue("PreferredUILanguages") Is Nothing Then
                ' Indexing with (0) takes the first entry of the returned array. Left 5 plus LCase
                ' turns an entry like "de-DE" into "de-de", matching the ElseIf tests below. The
                ' tag is appended unquoted, giving " $L = New-WinUserLanguageList de-de", which
                ' PowerShell reads as a bare string argument.
                UserLang = LCase(Strings.Left(_RegKey_.GetValue("PreferredUILanguages")(0), 5))
                PSsetLangList = PSsetLangList & UserLang
            Else
                ' Without a preferred language the list is seeded with the quoted ENG_US tag, and
                ' no box gets the "(Current)" label below.
                UserLang = "unknown"
                PSsetLangList = PSsetLangList & """" & ENG_US.Tag & """"
            End If
        Else
                UserLang = "unknown"
            PSsetLangList = PSsetLangList & """" & ENG_US.Tag & """"
        End If
        If Not _RegKey_ Is Nothing Then
            _RegKey_.Close()
        End If
        ' At most one branch matches. The matching box is unchecked, disabled, relabelled
        ' "(Current)" and given ENG_US's font, so the active UI language cannot be picked for
        ' removal. Only "en-us" makes the All box visible here.
        If UserLang = "zh-cn" Then
                Chinese.CheckState = CheckState.Unchecked
                Chinese.Text = Chinese.Text & " (Current)"
            Chinese.Font = ENG_US.Font
            Chinese.Enabled = False
        ElseIf UserLang = "fr-fr" Then
                French.CheckState = CheckState.Unchecked
                French.Text = French.Text & " (Current)"
            French.Font = ENG_US.Font
            French.Enabled = False
        ElseIf UserLang = "de-de" Then
                German.CheckState = CheckState.Unchecked
                German.Text = German.Text & " (Current)"
            German.Font = ENG_US.Font
            German.Enabled = False
        ElseIf UserLang = "it-it" Then
                Italian.CheckState = CheckState.Unchecked
                Italian.Text = Italian.Text & " (Current)"
            Italian.Font = ENG_US.Font
            Italian.Enabled = False
            ElseIf UserLang = "ja-jp" Then
                Japanese.CheckState = CheckState.Unchecked
                Japanese.Text = Japanese.Text & " (Current)"
            Japanese.Font = ENG_US.Font
            Japanese.Enabled = False
        ElseIf UserLang = "ko-kr" Then
                Korean.CheckState = CheckState.Unchecked
                Korean.Text = Korean.Text & " (Current)"
            Korean.Font = ENG_US.Font
            Korean.Enabled = False
        ElseIf UserLang = "pt-br" Then
                Portuguese.CheckState = CheckState.Unchecked
                Portuguese.Text = Portuguese.Text & " (Current)"
            Portuguese.Font = ENG_US.Font
            Portuguese.Enabled = False
        ElseIf UserLang = "ru-ru" Then
                Russian.CheckState = CheckState.Unchecked
                Russian.Text = Russian.Text & " (Current)"
            Russian.Font = ENG_US.Font
                Russian.Enabled = False
        ElseIf UserLang = "es-es" Then
                Spanish.CheckState = CheckState.Unchecked
                Spanish.Text = Spanish.Text & " (Current)"
            Spanish.Font = ENG_US.Font
            Spanish.Enabled = False
        ElseIf UserLang = "th-th" Then
                Thai.CheckState = CheckState.Unchecked
                Thai.Text = Thai.Text & " (Current)"
            Thai.Font = ENG_US.Font
            Thai.Enabled = False
        ElseIf UserLang = "en-us" Then
            All.Visible = True
        End If

        ' Stale files from an earlier run are removed first, because the wait loop below treats
        ' the existence of PS_FILE as "script still running".
        If IO.File.Exists(PS_FILE) Then
            IO.File.Delete(PS_FILE)
        End If
        If IO.File.Exists(LANG_FILE) Then
            IO.File.Delete(LANG_FILE)
        End If
        ' Kept until after the script is written; it is used only for the elevated launch.
        Dim objShellApp As Object = CreateObject("Shell.Application")

        ' File.Create returns an open stream; disposing it at once releases the file so the
        ' StreamWriter and the script can open it. LANG_FILE therefore exists but is empty until
        ' the script fills it.
        IO.File.Create(PS_FILE).Dispose() 'create new file
        IO.File.Create(LANG_FILE).Dispose() 'create new file

        ' The generated script runs dism /online /Get-intl, keeps lines containing "Instal", and
        ' takes the last five characters of each. It assumes each such line ends in a
        ' five-character tag.
        Dim sw As New System.IO.StreamWriter(PS_FILE)
        sw.WriteLine("$ErrorActionPreference = 'SilentlyContinue'")
        sw.WriteLine("$GetLanguagePacks = Invoke-Expression -Command ""dism.exe /online /Get-intl"" ")
        sw.WriteLine("$strLngTag = $GetLanguagePacks | Select-String -Pattern ""Instal"" ")
        sw.WriteLine("$InstalledLngTag = $strLngTag | Foreach{$_.ToString().Substring($_.ToString().length-5,5)} ")
        ' With no matches the script deletes LANG_FILE and itself and exits. The form then sees no
        ' list file and skips the availability pass.
        sw.WriteLine("If ($InstalledLngTag -eq $null) {Remove-item '" & Replace(LANG_FILE, "'", "''") & "' ; Remove-Item $MyInvocation.MyCommand.Definition; exit} ")
        ' Builds "count: tag tag ...". For three tags the trimmed result is "3: en-US de-DE
        ' fr-FR", which becomes "03: en-US de-DE fr-FR" below.
        sw.WriteLine("$TagList = "" "" + $InstalledLngTag.Count + "":"" ")
        ' Wrapping in @(...) makes a single match, which PowerShell returns as a plain string,
        ' index as one element instead of character by character.
        sw.WriteLine("for($i=0; $i -lt $InstalledLngTag.Count; $i++){ $TagList = $TagList + "" "" + @($InstalledLngTag)[$i]} ")
        sw.WriteLine("$TagList = $TagList.trim() ")
        ' Pads a single-digit count so the prefix is always two digits plus the colon.
        sw.WriteLine("if ($InstalledLngTag.Count -lt 10) {$TagList = ""0"" + $TagList}")
        ' Out-File writes with Windows PowerShell's default Unicode encoding; StreamReader below
        ' detects it from the byte order mark.
        sw.WriteLine("$TagList | Out-File '" & Replace(LANG_FILE, "'", "''") & "'")
        sw.WriteLine("Start-Sleep 3")
        ' Self-deletion is the only completion signal the form has, so it must stay the script's
        ' last step.
        sw.WriteLine("Remove-Item $MyInvocation.MyCommand.Definition")
        sw.WriteLine("")
        sw.Close()

        ' The "runas" verb requests elevation, which dism /online needs, and 0 hides the window.
        ' ShellExecute returns without waiting. Single quotes in the path are doubled for the
        ' PowerShell single-quoted literal. The execution policy is set first because running a
        ' .ps1 file depends on it, and only for this PowerShell process, so it ends with this run.
        objShellApp.Shellexecute("C:\Windows\System32\WindowsPowerShell\v1.0\powershell.exe", " -command Set-ExecutionPolicy Unrestricted -Scope Process -force; [Threading.Thread]::CurrentThread.CurrentUICulture = 'en-US'; & '" & Replace(PS_FILE, "'", "''") & "'", "", "runas", 0)
        objShellApp = Nothing

        ' The popup blocks for up to 10 seconds, which gives the elevated script time to start
        ' before polling begins.
        Dim WshShell As Object = CreateObject("WScript.Shell")
        ' The popup shows OK/Cancel buttons with the information icon. It returns vbOK, vbCancel,
        ' or -1 when the 10-second timeout passes.
        Dim RetVal As Integer = WshShell.popup("Loading, please wait...", 10, "Deploy8 Language Pack Cleanup Utility", vbOKCancel + vbInformation)
        If RetVal = vbCancel Then
            Me.Close()
        Else
            ' The script deletes its own file only after it has written LANG_FILE, so reading
            ' waits for that, at most a minute in case the script never starts. This blocks the UI
            ' thread.
            Dim WaitUntil As Date = Now.AddMinutes(1)
            ' Polls every 100 ms. If the minute runs out, reading continues with whatever
            ' LANG_FILE holds, possibly the empty file created above.
            Do While IO.File.Exists(PS_FILE) And Now < WaitUntil
                System.Threading.Thread.Sleep(100)
            Loop
        End If
        WshShell = Nothing

        ' Lines are concatenated with no separator. The script writes one line, so this normally
        ' yields a single string such as "03: en-us de-de".
        If IO.File.Exists(LANG_FILE) Then
            Dim _StreamReader As New IO.StreamReader(LANG_FILE)
            Do While _StreamReader.Peek <> -1
                InstalledLanguages = InstalledLanguages & LCase(_StreamReader.ReadLine())
            Loop
            _StreamReader.Close()
        End If
        If debug_ Then
            MsgBox(InstalledLanguages)
        End If

        ' An empty or missing file leaves the length at 0. In that case no box is disabled as
        ' unavailable, the cleanup controls stay as designed, and PSsetLangList keeps only its
        ' first language.
        If InstalledLanguages.Length > 3 Then
            InstLpk.Text = InstalledLanguages
            CleanupLangList.Visible = True
            CleanupLangText.Visible = True
            ' InStr with CompareMethod.Text ignores case, so tags match the lower-cased list
            ' whatever their case. It returns 0 when the text is absent, hence the test for < 1.
            ' This is a substring test on the whole line.
            If InStr(1, InstalledLanguages, ENG_US.Tag, CompareMethod.Text) < 1 Then
                ' Without English (US) the form deletes both temporary files and closes instead of
                ' offering removal.
                MsgBox("Fatal Error:" & vbCrLf & "English (US) default system language not found. Aborting!", vbCritical + vbMsgBoxSetForeground, "Deploy8 Language Cleanup Utility")
                If IO.File.Exists(LANG_FILE) Then
                    IO.File.Delete(LANG_FILE)
                End If
                If IO.File.Exists(PS_FILE) Then
                    IO.File.Delete(PS_FILE)
                End If
                Me.Close()
            Else
                ' For a German user the command now reads " $L = New-WinUserLanguageList de-de;
                ' $L.Add("<ENG_US tag>")", and each installed language below appends one more
                ' clause in this fixed order.
                PSsetLangList = PSsetLangList & "; $L.Add(""" & ENG_US.Tag & """)"
            End If
            ' Each uninstalled language is unchecked, disabled and suffixed " - n.a.".
            ' All_CheckedChanged reads that suffix back, so both places must use the same text.
            ' Each installed language gets the exact clause text that Remove later searches for.
            If InStr(1, InstalledLanguages, Chinese.Tag, CompareMethod.Text) < 1 Then
                Chinese.CheckState = CheckState.Unchecked
                Chinese.Text = Chinese.Text & " - n.a."
                Chinese.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Chinese.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, French.Tag, CompareMethod.Text) < 1 Then
                French.CheckState = CheckState.Unchecked
                French.Text = French.Text & " - n.a."
                French.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & French.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, German.Tag, CompareMethod.Text) < 1 Then
                German.CheckState = CheckState.Unchecked
                German.Text = German.Text & " - n.a."
                German.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & German.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Italian.Tag, CompareMethod.Text) < 1 Then
                Italian.CheckState = CheckState.Unchecked
                Italian.Text = Italian.Text & " - n.a."
                Italian.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Italian.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Japanese.Tag, CompareMethod.Text) < 1 Then
                Japanese.CheckState = CheckState.Unchecked
                Japanese.Text = Japanese.Text & " - n.a."
                Japanese.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Japanese.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Korean.Tag, CompareMethod.Text) < 1 Then
                Korean.CheckState = CheckState.Unchecked
                Korean.Text = Korean.Text & " - n.a."
                Korean.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Korean.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Portuguese.Tag, CompareMethod.Text) < 1 Then
                Portuguese.CheckState = CheckState.Unchecked
                Portuguese.Text = Portuguese.Text & " - n.a."
                Portuguese.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Portuguese.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Russian.Tag, CompareMethod.Text) < 1 Then
                Russian.CheckState = CheckState.Unchecked
                Russian.Text = Russian.Text & " - n.a."
                Russian.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Russian.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Spanish.Tag, CompareMethod.Text) < 1 Then
                Spanish.CheckState = CheckState.Unchecked
                Spanish.Text = Spanish.Text & " - n.a."
                Spanish.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Spanish.Tag & """)"
            End If
            If InStr(1, InstalledLanguages, Thai.Tag, CompareMethod.Text) < 1 Then
                Thai.CheckState = CheckState.Unchecked
                Thai.Text = Thai.Text & " - n.a."
                Thai.Enabled = False
            Else
                PSsetLangList = PSsetLangList & "; $L.Add(""" & Thai.Tag & """)"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once per form, because it ends with Me.Close. For each checked box it appends the tag
    ''' to SelectedLanguages and deletes that tag's "; $L.Add(...)" clause from PSsetLangList. It
    ''' then asks about rebooting, optionally runs the list script, and starts lpksetup.
    ''' </summary>
    Private Sub Remove_Clicked(sender As Object, e As EventArgs) Handles Remove.Click
        If IO.File.Exists(PS_FILE) Then
            IO.File.Delete(PS_FILE)
        End If
        ' Recreated empty so that the optional script below starts from a fresh file.
        IO.File.Create(PS_FILE).Dispose()
        If Chinese.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Chinese.Tag & " "
            ' Replace starts at position 1, and a count of -1 removes every occurrence,
            ' case-insensitively. The search text must match what Load appended character for
            ' character, or the language stays in the rebuilt list.
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Chinese.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If French.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & French.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & French.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If German.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & German.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & German.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Italian.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Italian.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Italian.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Japanese.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Japanese.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Japanese.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Korean.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Korean.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Korean.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Portuguese.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Portuguese.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Portuguese.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Russian.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Russian.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Russian.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Spanish.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Spanish.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Spanish.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If Thai.CheckState = CheckState.Checked Then
            SelectedLanguages = SelectedLanguages & Thai.Tag & " "
            PSsetLangList = Replace(PSsetLangList, "; $L.Add(""" & Thai.Tag & """)", "", 1, -1, CompareMethod.Text)
        End If
        If debug_ Then
            MsgBox(SelectedLanguages)
            MsgBox(PSsetLangList)
        End If
        ' Cancel skips both the list script and lpksetup.
        Dim PromptVal As Integer = MsgBox("Selected Language pack will be removed. Press <Cancel> to abort removal. " & vbCrLf & "A reboot is required in order to activate the new language settings." & vbCrLf & "Do you want the system to reboot automatically after processing (Y/N)?", vbYesNoCancel + vbExclamation, "Deploy8 Language Pack Cleanup Utility")

        ' The list script runs only when the user did not cancel and the cleanup checkbox is
        ' checked. Yes and No differ only in the lpksetup switch chosen below.
        If (PromptVal = vbYes Or PromptVal = vbNo) And CleanupLangList.CheckState = CheckState.Checked Then
            Dim sw As New System.IO.StreamWriter(PS_FILE)
            sw.WriteLine(PSsetLangList)
            ' -Force applies the rebuilt list without a confirmation prompt, replacing the user's
            ' current language list.
            sw.WriteLine("Set-WinUserLanguageList $L -Force")
            sw.WriteLine("Start-Sleep 3")
            sw.WriteLine("Remove-Item $MyInvocation.MyCommand.Definition")
            sw.WriteLine("")
            sw.Close()
            sw = Nothing

            Dim objShellApp As Object = CreateObject("Shell.Application")
            ' Same elevated, hidden, non-waiting launch as in Load. The script deletes itself, so
            ' PS_FILE is not removed here.
            objShellApp.Shellexecute("C:\Windows\System32\WindowsPowerShell\v1.0\powershell.exe", " -command Set-ExecutionPolicy Unrestricted -Scope Process -force; [Threading.Thread]::CurrentThread.CurrentUICulture = 'en-US'; & '" & Replace(PS_FILE, "'", "''") & "'", "", "runas", 0)
            objShellApp = Nothing
        End If
        ' Yes passes /f and No passes /r to lpksetup, matching the prompt's question about an
        ' automatic reboot. WshShell.Run is called without waiting, so the form closes while
        ' lpksetup runs.
        If PromptVal = vbYes Then
            Dim WshShell As Object = CreateObject("Wscript.Shell")
            WshShell.run("lpksetup.exe /f " & SelectedLanguages)
            WshShell = Nothing
        ElseIf PromptVal = vbNo Then
            Dim WshShell As Object = CreateObject("Wscript.Shell")
            WshShell.run("lpksetup.exe /r " & SelectedLanguages)
            WshShell = Nothing
        End If
        ' Only the list file is removed here. PS_FILE is left for the script, which deletes itself
        ' when it finishes.
        If IO.File.Exists(LANG_FILE) Then
            IO.File.Delete(LANG_FILE)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each of the ten language handlers recomputes Remove's state from every box rather than
    ''' toggling it, so the order of events does not matter. Changes made by Load and All also pass
    ''' through these handlers.
    ''' </summary>
    Private Sub Chinese_CheckedChanged(sender As Object, e As EventArgs) Handles Chinese.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub French_CheckedChanged(sender As Object, e As EventArgs) Handles French.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub German_CheckedChanged(sender As Object, e As EventArgs) Handles German.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Italian_CheckedChanged(sender As Object, e As EventArgs) Handles Italian.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Japanese_CheckedChanged(sender As Object, e As EventArgs) Handles Japanese.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Korean_CheckedChanged(sender As Object, e As EventArgs) Handles Korean.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Portuguese_CheckedChanged(sender As Object, e As EventArgs) Handles Portuguese.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Russian_CheckedChanged(sender As Object, e As EventArgs) Handles Russian.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Spanish_CheckedChanged(sender As Object, e As EventArgs) Handles Spanish.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    Private Sub Thai_CheckedChanged(sender As Object, e As EventArgs) Handles Thai.CheckedChanged
        If IsSomethingChecked() Then
            Remove.Enabled = True
        Else
            Remove.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checking All marks and locks every box whose label does not end in "- n.a.". For example,
    ''' "German - n.a." gives Right(…, 6) = "- n.a." and is skipped. Unchecking All reverses this
    ''' for the same boxes.
    ''' </summary>
    Private Sub All_CheckedChanged(sender As Object, e As EventArgs) Handles All.CheckedChanged
        If All.CheckState = CheckState.Checked Then
            ' The list was read, so unavailable boxes keep their disabled, unchecked state. Remove
            ' is enabled through the CheckedChanged handlers that fire as boxes become checked.
            If InstalledLanguages.Length > 3 Then
                If Strings.Right(Chinese.Text, 6) <> "- n.a." Then
                    Chinese.CheckState = CheckState.Checked
                    Chinese.Enabled = False
                End If
                If Strings.Right(French.Text, 6) <> "- n.a." Then
                    French.CheckState = CheckState.Checked
                    French.Enabled = False
                End If
                If Strings.Right(German.Text, 6) <> "- n.a." Then
                    German.CheckState = CheckState.Checked
                    German.Enabled = False
                End If
                If Strings.Right(Italian.Text, 6) <> "- n.a." Then
                    Italian.CheckState = CheckState.Checked
                    Italian.Enabled = False
                End If
                If Strings.Right(Japanese.Text, 6) <> "- n.a." Then
                    Japanese.CheckState = CheckState.Checked
                    Japanese.Enabled = False
                End If
                If Strings.Right(Korean.Text, 6) <> "- n.a." Then
                    Korean.CheckState = CheckState.Checked
                    Korean.Enabled = False
                End If
                If Strings.Right(Portuguese.Text, 6) <> "- n.a." Then
                    Portuguese.CheckState = CheckState.Checked
                    Portuguese.Enabled = False
                End If
                If Strings.Right(Russian.Text, 6) <> "- n.a." Then
                    Russian.CheckState = CheckState.Checked
                    Russian.Enabled = False
                End If
                If Strings.Right(Spanish.Text, 6) <> "- n.a." Then
                    Spanish.CheckState = CheckState.Checked
                    Spanish.Enabled = False
                End If
                If Strings.Right(Thai.Text, 6) <> "- n.a." Then
                    Thai.CheckState = CheckState.Checked
                    Thai.Enabled = False
                End If
            Else
                ' Without a list nothing is known to be unavailable, so all ten boxes are checked
                ' and locked, and Remove is enabled directly.
                Chinese.CheckState = CheckState.Checked
                French.CheckState = CheckState.Checked
                German.CheckState = CheckState.Checked
                Italian.CheckState = CheckState.Checked
                Japanese.CheckState = CheckState.Checked
                Korean.CheckState = CheckState.Checked
                Portuguese.CheckState = CheckState.Checked
                Russian.CheckState = CheckState.Checked
                Spanish.CheckState = CheckState.Checked
                Thai.CheckState = CheckState.Checked

                Chinese.Enabled = False
                French.Enabled = False
                German.Enabled = False
                Italian.Enabled = False
                Japanese.Enabled = False
                Korean.Enabled = False
                Portuguese.Enabled = False
                Russian.Enabled = False
                Spanish.Enabled = False
                Thai.Enabled = False
                Remove.Enabled = True
            End If
        ElseIf All.CheckState = CheckState.Unchecked Then
            ' Restores only the boxes that were available. As each box becomes unchecked its
            ' handler runs, and Remove turns off once none remains checked.
            If InstalledLanguages.Length > 3 Then
                If Strings.Right(Chinese.Text, 6) <> "- n.a." Then
                    Chinese.CheckState = CheckState.Unchecked
                    Chinese.Enabled = True
                End If
                If Strings.Right(French.Text, 6) <> "- n.a." Then
                    French.CheckState = CheckState.Unchecked
                    French.Enabled = True
                End If
                If Strings.Right(German.Text, 6) <> "- n.a." Then
                    German.CheckState = CheckState.Unchecked
                    German.Enabled = True
                End If
                If Strings.Right(Italian.Text, 6) <> "- n.a." Then
                    Italian.CheckState = CheckState.Unchecked
                    Italian.Enabled = True
                End If
                If Strings.Right(Japanese.Text, 6) <> "- n.a." Then
                    Japanese.CheckState = CheckState.Unchecked
                    Japanese.Enabled = True
                End If
                If Strings.Right(Korean.Text, 6) <> "- n.a." Then
                    Korean.CheckState = CheckState.Unchecked
                    Korean.Enabled = True
                End If
                If Strings.Right(Portuguese.Text, 6) <> "- n.a." Then
                    Portuguese.CheckState = CheckState.Unchecked
                    Portuguese.Enabled = True
                End If
                If Strings.Right(Russian.Text, 6) <> "- n.a." Then
                    Russian.CheckState = CheckState.Unchecked
                    Russian.Enabled = True
                End If
                If Strings.Right(Spanish.Text, 6) <> "- n.a." Then
                    Spanish.CheckState = CheckState.Unchecked
                    Spanish.Enabled = True
                End If
                If Strings.Right(Thai.Text, 6) <> "- n.a." Then
                    Thai.CheckState = CheckState.Unchecked
                    Thai.Enabled = True
                End If
            Else
                Chinese.CheckState = CheckState.Unchecked
                French.CheckState = CheckState.Unchecked
                German.CheckState = CheckState.Unchecked
                Italian.CheckState = CheckState.Unchecked
                Japanese.CheckState = CheckState.Unchecked
                Korean.CheckState = CheckState.Unchecked
                Portuguese.CheckState = CheckState.Unchecked
                Russian.CheckState = CheckState.Unchecked
                Spanish.CheckState = CheckState.Unchecked
                Thai.CheckState = CheckState.Unchecked

                Chinese.Enabled = True
                French.Enabled = True
                German.Enabled = True
                Italian.Enabled = True
                Japanese.Enabled = True
                Korean.Enabled = True
                Portuguese.Enabled = True
                Russian.Enabled = True
                Spanish.Enabled = True
                Thai.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel deletes both temporary files before closing, so the next load starts clean.
    ''' </summary>
    Private Sub Cancel_Clicked(sender As Object, e As EventArgs) Handles Cancel.Click
        If IO.File.Exists(LANG_FILE) Then
            IO.File.Delete(LANG_FILE)
        End If
        If IO.File.Exists(PS_FILE) Then
            IO.File.Delete(PS_FILE)
        End If
        Me.Close()
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged

    End Sub

End Class
