Imports LangPackCleanup

''' <summary>
''' Runs LangPackCleanupForm as the program makes it, with the stand-ins of stubs/ in place: the
''' installed packs and the registry value are the input, and a timer answers the form's own
''' message boxes in turn.
''' </summary>
Public Class LangPackCleanupFormTests
    ''' <summary>
    ''' Folder named by LANGPACK_STATE that holds installed-language-packs.txt and
    ''' user-language-list.txt; Prepare writes the input there and StateFile reads back what the
    ''' form's commands left behind.
    ''' </summary>
    Private ReadOnly State As String = Environment.GetEnvironmentVariable("LANGPACK_STATE")
    ''' <summary>
    ''' Button captions to click, in order, one per dialog; the head of the queue is the caption the
    ''' next dialog must offer.
    ''' </summary>
    Private ReadOnly Answers As New Queue(Of String)
    ''' <summary>
    ''' Caption of each dialog as it is answered, so a test can count dialogs: Load's popup alone
    ''' gives 1, and each later dialog adds one.
    ''' </summary>
    Private ReadOnly Titles As New List(Of String)
    ''' <summary>
    ''' Ticks are handled by whatever message loop is running, including a modal message box's own,
    ''' so dialogs opened inside Load or a button click still get answered.
    ''' </summary>
    Private WithEvents Answerer As New Timer With {.Interval = 100, .Enabled = True}

    ''' <summary>
    ''' Answers at most one dialog per tick, then returns; a dialog with no button matching the head
    ''' of the queue stays open until a later tick or another handler closes it.
    ''' </summary>
    Private Sub Answer(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each Dialog As Form In Application.OpenForms
            ' The count check keeps Peek from throwing on an empty queue; the main form itself is
            ' never clicked.
            If Not TypeOf Dialog Is LangPackCleanupForm AndAlso Answers.Count > 0 Then
                For Each Control As Control In Dialog.Controls
                    If TypeOf Control Is Button AndAlso Control.Text = Answers.Peek() Then
                        Titles.Add(Dialog.Text)
                        ' The answer is taken off before clicking, so if the click leads straight
                        ' to the next dialog, that dialog sees the following answer.
                        Answers.Dequeue()
                        CType(Control, Button).PerformClick()
                        Return
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the installed packs, the display language (Nothing for no value) and a new working
    ''' folder; Load's popup is to be answered OK, then the given answers follow.
    ''' </summary>
    Private Sub Prepare(Installed As String, Language As String, Later() As String)
        ' Codes are given space-separated and stored one per line; an empty string gives an empty
        ' file, which the form shows as "(unknown)".
        File.WriteAllText(Path.Combine(State, "installed-language-packs.txt"), Installed.Replace(" ", vbLf))
        ' Removes the previous test's list, so StateFile returns "" unless the form's commands
        ' write a new one.
        File.Delete(Path.Combine(State, "user-language-list.txt"))
        Dim Desktop As RegistryKey = Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
        If Language Is Nothing Then
            ' False makes deletion of an absent value a no-op instead of an error.
            Desktop.DeleteValue("PreferredUILanguages", False)
        Else
            Desktop.SetValue("PreferredUILanguages", {Language}, RegistryValueKind.MultiString)
        End If
        Desktop.Close()
        ' A fresh random folder for each call, so working files the form leaves in the current
        ' directory are not seen by the next form.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "work")
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        ' Load always shows one popup first, so its OK is queued ahead of the test's own answers.
        Answers.Enqueue("OK")
        For Each Reply As String In Later
            Answers.Enqueue(Reply)
        Next
    End Sub

    ''' <summary>
    ''' Show runs Load before returning, and the timer answers Load's dialogs meanwhile, so Titles
    ''' already holds them when this returns.
    ''' </summary>
    Private Function OpenForm(Installed As String, Language As String, ParamArray Later() As String) As LangPackCleanupForm
        Prepare(Installed, Language, Later)
        Dim Form As New LangPackCleanupForm()
        Form.Show()
        Return Form
    End Function

    Private Shared Function Find(Form As Form, Name As String) As Control
        ' Searches direct children only; an unknown name makes the index (0) throw.
        Return Form.Controls.Find(Name, False)(0)
    End Function

    Private Shared Function Box(Form As Form, Name As String) As CheckBox
        Return CType(Find(Form, Name), CheckBox)
    End Function

    ''' <summary>Waits up to 15 seconds for a stand-in that runs on its own.</summary>
    Private Shared Function WaitFor(Done As Func(Of Boolean)) As Boolean
        ' 150 tries of 100 ms make about 15 seconds; DoEvents lets the form's events and timers
        ' run between checks.
        For Tries As Integer = 1 To 150
            If Done() Then Return True
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Next
        ' One last check after the final sleep.
        Return Done()
    End Function

    Private Function StateFile(Name As String) As String
        Name = Path.Combine(State, Name)
        ' Trim and newline-to-space turn "en-us\nja-jp\n" into "en-us ja-jp"; a missing file gives
        ' "".
        Return If(File.Exists(Name), File.ReadAllText(Name).Trim().Replace(vbLf, " "), "")
    End Function

    Sub New()
        ' xUnit makes a new instance per test, so each test starts as Administrator and gets no
        ' user warning.
        Environment.SetEnvironmentVariable("UserName", "Administrator")
    End Sub

    <Fact>
    Sub StartOpensTheMainFormWithItsIntroductionAndIcon()
        ' The program's entry point creates the form itself, so only the state is prepared here.
        Prepare("en-US de-DE", "en-US", {})
        Dim Introduction As String = Nothing, Icon As Drawing.Icon = Nothing
        ' The window is closed once Load has shown the detected packs, not from within Load.
        AddHandler Answerer.Tick, Sub()
                                      For Each Open As Form In Application.OpenForms
                                          ' InstLpk reads "(unknown)" until detection has filled
                                          ' it; IsDisposed skips a form already closed.
                                          If TypeOf Open Is LangPackCleanupForm AndAlso Not Open.IsDisposed AndAlso Find(Open, "InstLpk").Text <> "(unknown)" Then
                                              Introduction = Find(Open, "RichTextBox1").Text
                                              Icon = Open.Icon
                                              Open.Close()
                                              Return
                                          End If
                                      Next
                                  End Sub
        ' Main receives an empty argument array; the asserts read what the tick handler captured
        ' before closing the window.
        GetType(LangPackCleanupForm).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        Assert.Contains("language packs", Introduction)
        Assert.Equal(16, Icon.Width)
    End Sub

    <Fact>
    Sub UserCheckWarnsOthersThanAdministratorAndNamesTheUser()
        Environment.SetEnvironmentVariable("UserName", "jdoe")
        ' A non-Administrator user gets a warning after Load's popup, so 2 dialogs are answered;
        ' the Administrator run below adds only Load's popup, making 3.
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE", "en-US", "OK")
        Assert.Equal(2, Titles.Count)
        Assert.Equal("Cleanup jdoe's Language List", Box(Form, "CleanupLangList").Text)
        Form.Close()
        Environment.SetEnvironmentVariable("UserName", "Administrator")
        OpenForm("en-US de-DE", "en-US").Close()
        Assert.Equal(3, Titles.Count)
    End Sub

    <Fact>
    Sub CurrentUiLanguageIsKeptAndOnlyAnEnglishUserGetsAll()
        ' With German as display language its box is marked current, locked and bold, and All is
        ' hidden since the user is not English.
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE", "de-DE")
        Assert.Equal("German (Current)", Box(Form, "German").Text)
        Assert.False(Box(Form, "German").Enabled)
        Assert.True(Box(Form, "German").Font.Bold)
        Assert.False(Box(Form, "All").Visible)
        Form.Close()
        Form = OpenForm("en-US de-DE", "en-US")
        Assert.True(Box(Form, "All").Visible)
        Form.Close()
        ' With no registry value the list falls back to en-us, which appears in both the
        ' constructor and the first Add.
        Form = OpenForm("en-US de-DE", Nothing)
        Assert.StartsWith(" $L = New-WinUserLanguageList ""en-us""; $L.Add(""en-us"")", Form.PSsetLangList)
        Form.Close()
    End Sub

    <Fact>
    Sub DetectShowsTheInstalledPacksAndMarksTheOthers()
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE fr-FR", "en-US")
        ' Two-digit count, then the codes in lower case.
        Assert.Equal("03: en-us de-de fr-fr", Find(Form, "InstLpk").Text)
        Assert.True(Box(Form, "German").Enabled)
        ' A pack that is not installed gets " - n.a." and cannot be ticked.
        Assert.Equal("Thai - n.a.", Box(Form, "Thai").Text)
        Assert.False(Box(Form, "Thai").Enabled)
        Assert.True(Box(Form, "CleanupLangList").Visible)
        Form.Close()
        Form = OpenForm("en-US", "en-US")
        Assert.Equal("01: en-us", Find(Form, "InstLpk").Text)
        Form.Close()
        ' A dism slower than the popup and its answer: the list is read once the script has written it.
        Dim Slow As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Slow)
        ' ${PATH#*:} strips the first PATH entry, this script's own folder, so exec reaches the
        ' next dism.exe after sleeping 12 seconds.
        File.WriteAllText(Path.Combine(Slow, "dism.exe"), "#!/bin/sh" & vbLf & "sleep 12; PATH=${PATH#*:} exec dism.exe ""$@""" & vbLf)
        ' The script must be executable to be found on PATH.
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(Slow, "dism.exe")).WaitForExit()
        Dim Search As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Slow & ":" & Search)
        Form = OpenForm("en-US de-DE", "en-US")
        ' PATH is restored once the form is open, since the slow command has already been started.
        Environment.SetEnvironmentVariable("PATH", Search)
        Assert.Equal("02: en-us de-de", Find(Form, "InstLpk").Text)
        Form.Close()
    End Sub

    <Fact>
    Sub DetectWithoutEnglishShowsTheFatalErrorAndCloses()
        Dim Form As LangPackCleanupForm = OpenForm("de-DE fr-FR", "de-DE", "OK")
        ' Load's popup comes first, then the error, each answered OK.
        Assert.Equal({"Deploy8 Language Pack Cleanup Utility", "Deploy8 Language Cleanup Utility"}, Titles)
        Assert.True(Form.IsDisposed)
    End Sub

    <Fact>
    Sub TickingEnablesRemoveWhileALanguageIsTicked()
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE fr-FR", "en-US")
        ' Remove follows whether any language box is ticked, whichever one it is.
        Box(Form, "German").Checked = True
        Assert.True(Find(Form, "Remove").Enabled)
        Box(Form, "French").Checked = True
        Box(Form, "German").Checked = False
        Assert.True(Find(Form, "Remove").Enabled)
        Box(Form, "French").Checked = False
        Assert.False(Find(Form, "Remove").Enabled)
        Form.Close()
    End Sub

    <Fact>
    Sub AllTicksAndLocksTheInstalledLanguagesAndGivesThemBack()
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE fr-FR", "en-US")
        ' All ticks only installed languages; Thai is not installed and stays unticked.
        Box(Form, "All").Checked = True
        Assert.True(Box(Form, "German").Checked)
        Assert.False(Box(Form, "German").Enabled)
        Assert.False(Box(Form, "Thai").Checked)
        Assert.True(Find(Form, "Remove").Enabled)
        Box(Form, "All").Checked = False
        Assert.False(Box(Form, "German").Checked)
        Assert.True(Box(Form, "German").Enabled)
        Assert.False(Box(Form, "Thai").Enabled)
        Assert.False(Find(Form, "Remove").Enabled)
        Form.Close()
    End Sub

    <Fact>
    Sub AllWithNoListDetectedTicksAllTen()
        ' With no list detected, All cannot tell which packs exist and ticks all ten.
        Dim Form As LangPackCleanupForm = OpenForm("", "en-US")
        Assert.Equal("(unknown)", Find(Form, "InstLpk").Text)
        Box(Form, "All").Checked = True
        For Each Language As String In {"Chinese", "French", "German", "Italian", "Japanese", "Korean", "Portuguese", "Russian", "Spanish", "Thai"}
            Assert.True(Box(Form, Language).Checked, Language)
            Assert.False(Box(Form, Language).Enabled, Language)
        Next
        Assert.True(Find(Form, "Remove").Enabled)
        Form.Close()
    End Sub

    <Theory>
    <InlineData("Yes", "en-US ja-JP", "en-us en-us ja-jp")>
    <InlineData("No", "en-US ja-JP", "en-us en-us ja-jp")>
    <InlineData("Cancel", "en-US de-DE fr-FR ja-JP", "")>
    Sub RemoveRunsLpksetupAndCleansTheListUnlessCancelled(Answer As String, Installed As String, List As String)
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE fr-FR ja-JP", "en-US", Answer)
        Dim LangFile As String = Form.LANG_FILE
        Box(Form, "German").Checked = True
        Box(Form, "French").Checked = True
        Box(Form, "CleanupLangList").Checked = True
        CType(Find(Form, "Remove"), Button).PerformClick()
        ' The selected codes come out French first, then German.
        Assert.Equal(" /u fr-fr de-de ", Form.SelectedLanguages)
        Assert.DoesNotContain("de-de", Form.PSsetLangList)
        Assert.DoesNotContain("fr-fr", Form.PSsetLangList)
        Assert.Contains("$L.Add(""en-us"")", Form.PSsetLangList)
        ' For Cancel the expected files already match, so WaitFor would pass at once; the pause
        ' gives any command wrongly started time to change them first.
        If Answer = "Cancel" Then Threading.Thread.Sleep(3000)
        ' The commands run without being awaited, so the files are polled instead of read once.
        Assert.True(WaitFor(Function() StateFile("installed-language-packs.txt") = Installed AndAlso StateFile("user-language-list.txt") = List))
        Assert.False(File.Exists(LangFile))
        Assert.True(Form.IsDisposed)
    End Sub

    <Fact>
    Sub CancelDeletesBothWorkingFilesAndCloses()
        Dim Form As LangPackCleanupForm = OpenForm("en-US de-DE", "en-US")
        ' A stray script file in the form's folder, which Cancel must remove along with LANG_FILE.
        Dim PsFile As String = Form.CWD & "\CheckInstalledLangPacks.ps1"
        File.WriteAllText(PsFile, "")
        ' Load has written LANG_FILE, so its absence afterwards shows Cancel deleted it.
        Assert.True(File.Exists(Form.LANG_FILE))
        CType(Find(Form, "Cancel"), Button).PerformClick()
        Assert.False(File.Exists(Form.LANG_FILE))
        Assert.False(File.Exists(PsFile))
        Assert.True(Form.IsDisposed)
    End Sub
End Class
