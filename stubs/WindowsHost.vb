' Stand-ins for the Windows COM objects WScript.Shell and Shell.Application, which the form makes
' with CreateObject: only the members that it calls.

''' <summary>
''' Starts a program named by a Windows path or name by its file name, found on PATH, without
''' waiting. Windows splits arguments at white space, double quotes grouping, while Mono splits by
''' POSIX shell rules, so each argument is handed to Mono in single quotes.
''' </summary>
Friend Module WindowsProcess
    Function SplitArguments(CommandLine As String) As List(Of String)
        SplitArguments = New List(Of String)
        For Each Argument As Match In Regex.Matches(CommandLine, "(?:""[^""]*""?|[^\s""])+")
            SplitArguments.Add(Argument.Value.Replace("""", ""))
        Next
    End Function

    Sub Start(Program As String, Arguments As List(Of String), Directory As String)
        Dim Quoted As New List(Of String)
        For Each Argument As String In Arguments
            Quoted.Add("'" & Argument.Replace("'", "'\''") & "'")
        Next
        Process.Start(New ProcessStartInfo(Program.Substring(Program.LastIndexOf("\"c) + 1), String.Join(" ", Quoted)) With {.UseShellExecute = False, .WorkingDirectory = Directory})
    End Sub
End Module

<ProgId("WScript.Shell")>
Public Class WScriptShell
    ''' <summary>Each %NAME% is looked up without regard to case; an unknown name stays as written.</summary>
    Public Function ExpandEnvironmentStrings(Text As String) As String
        Dim Variables As IDictionary = Environment.GetEnvironmentVariables()
        Return Regex.Replace(Text, "%([^%]+)%",
            Function(Name As Match)
                For Each Key As String In Variables.Keys
                    If String.Equals(Key, Name.Groups(1).Value, StringComparison.OrdinalIgnoreCase) Then Return Variables(Key)
                Next
                Return Name.Value
            End Function)
    End Function

    ''' <summary>
    ''' The type's low bits are the buttons and the next ones the icon, with the values of
    ''' MessageBoxButtons and MessageBoxIcon; the answer is the DialogResult (1 OK, 2 Cancel), or
    ''' -1 when the seconds pass with no answer.
    ''' </summary>
    Public Function Popup(Text As String, SecondsToWait As Integer, Title As String, Type As Integer) As Integer
        Dim TimedOut As Boolean = False
        Dim Clock As New Timer With {.Interval = Math.Max(SecondsToWait, 1) * 1000, .Enabled = SecondsToWait > 0}
        AddHandler Clock.Tick, Sub()
                                   Clock.Stop()
                                   TimedOut = True
                                   Application.OpenForms(Application.OpenForms.Count - 1).Close()
                               End Sub
        Dim Answer As DialogResult = MessageBox.Show(Text, Title, CType(Type And 15, MessageBoxButtons), CType(Type And 240, MessageBoxIcon))
        Clock.Dispose()
        Return If(TimedOut, -1, CInt(Answer))
    End Function

    Public Sub Run(Command As String)
        Dim Arguments As List(Of String) = SplitArguments(Command)
        Dim Program As String = Arguments(0)
        Arguments.RemoveAt(0)
        Start(Program, Arguments, "")
    End Sub
End Class

<ProgId("Shell.Application")>
Public Class ShellApplication
    ''' <summary>There is no elevation here, so the verb is not used; show 0 means no window.</summary>
    Public Sub ShellExecute(File As String, Arguments As String, Directory As String, Verb As String, Show As Integer)
        Start(File, SplitArguments(Arguments), Directory)
    End Sub
End Class
