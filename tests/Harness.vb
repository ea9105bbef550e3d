Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a new working folder for each test (it stands for drive C:), the registry
''' values that the installer writes, and the built programs run as child processes.
''' </summary>
Public Module Harness
    Public Const SettingsKey As String = "Software\Titlebar\Tray Folder\Settings"
    Public ReadOnly UserFolder As String = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder"
    Private ReadOnly Here As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
    Public ReadOnly Root As String = Here.Parent.Parent.Parent.Parent.FullName

    ''' <summary>Runs one test method of this assembly, named Class.Method, in a process of its own.</summary>
    Sub Main(ByVal args() As String)
        Dim names() As String = args(0).Split("."c)
        Type.GetType("Tests." & names(0)).GetMethod(names(1)).Invoke(Nothing, Nothing)
    End Sub

    Public Function NewWorkFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "suite-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
        Return folder
    End Function

    ''' <summary>The installer's values, then the name and value pairs given.</summary>
    Public Sub Install(ByVal ParamArray values() As Object)
        Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, False)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(SettingsKey)
            key.SetValue("ins", 1)
            key.SetValue("sdto", "1")
            For i As Integer = 0 To values.Length - 1 Step 2
                key.SetValue(CStr(values(i)), values(i + 1))
            Next
            key.Flush()
        End Using
        Registry.CurrentUser.CreateSubKey("Software\Garlarix\Tray Folder\Settings").Close()
    End Sub

    Public Function Setting(ByVal name As String) As Object
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(SettingsKey)
            Return key.GetValue(name)
        End Using
    End Function

    ''' <summary>The path of a program built beside the tests, in the same configuration.</summary>
    Public Function Built(ByVal project As String, ByVal program As String) As String
        Return Path.Combine(Root, project, "bin", Here.Parent.Name, "net48", program)
    End Function

    ''' <summary>
    ''' Runs a program with mono in the working folder, with the Explorer stand-in on PATH, until it
    ''' ends. It clicks every button of the program whose text matches answer (a pattern), and
    ''' Titles keeps the name of every window that the program shows.
    ''' </summary>
    Public Function Run(ByVal program As String, Optional ByVal args As String = "", Optional ByVal answer As String = "OK", Optional ByVal environment As String = Nothing) As Child
        Dim info As New ProcessStartInfo("mono", """" & program & """ " & args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.WorkingDirectory = Directory.GetCurrentDirectory()
        info.EnvironmentVariables("PATH") = Path.Combine(Root, "stubs", "Explorer") & ":" & info.EnvironmentVariables("PATH")
        If environment IsNot Nothing Then info.EnvironmentVariables(environment.Split("="c)(0)) = environment.Split("="c)(1)
        Dim result As New Child()
        Dim before As New HashSet(Of String)(Xdo("search --name ."))
        Dim names As New Dictionary(Of String, String)
        Dim clicked As New HashSet(Of String)
        Using child As Process = Process.Start(info)
            Dim output = child.StandardOutput.ReadToEndAsync()
            Dim errors = child.StandardError.ReadToEndAsync()
            Dim deadline As Date = Now.AddSeconds(90)
            While Not child.WaitForExit(300)
                ' A button is clicked once, one turn after it shows, so that it is ready for it.
                For Each window In names.Where(Function(n) answer IsNot Nothing AndAlso Not clicked.Contains(n.Key) AndAlso n.Value IsNot Nothing AndAlso Text.RegularExpressions.Regex.IsMatch(n.Value, "^(" & answer & ")$")).ToList()
                    Xdo("mousemove --window " & window.Key & " 5 5 click 1")
                    clicked.Add(window.Key)
                Next
                For Each id As String In Xdo("search --name .").Where(Function(window) Not before.Contains(window) AndAlso Not names.ContainsKey(window))
                    names(id) = Xdo("getwindowname " & id).FirstOrDefault()
                    result.Titles.Add(names(id))
                Next
                If Now > deadline Then child.Kill()
            End While
            result.ExitCode = child.ExitCode
            result.Output = output.Result
            result.Errors = errors.Result
        End Using
        Return result
    End Function

    ''' <summary>Runs one test method of this assembly, named Class.Method, in a process of its own.</summary>
    Public Function RunAlone(ByVal method As String, Optional ByVal environment As String = Nothing) As Child
        Dim result As Child = Run(Path.Combine(Here.FullName, "Tests.exe"), method, Nothing, environment)
        Assert.True(result.ExitCode = 0, result.Output & result.Errors)
        Return result
    End Function

    Private Function Xdo(ByVal args As String) As String()
        Using xdotool As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim lines As String = xdotool.StandardOutput.ReadToEnd()
            xdotool.WaitForExit()
            Return lines.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function
End Module

Public Class Child
    Public ExitCode As Integer
    Public Output As String
    Public Errors As String
    Public ReadOnly Titles As New List(Of String)
End Class

''' <summary>
''' Answers, from a Timer that ticks inside their modal loops, the dialogs that the code under test
''' opens, each with the next answer: a message box clicks the button of that name (OK once none
''' is left), an input box takes it as its text, a folder dialog as its path. Seen keeps the text of
''' each message box.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As Queue(Of String)
    Private WithEvents Ticker As New Timer() With {.Interval = 50}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        Ticker.Start()
    End Sub

    Private Sub Answer() Handles Ticker.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Select Case form.GetType().Name
                Case "MessageBoxForm"
                    Seen.Add(CStr(Field(form, "msgbox_text")))
                    Click(form, NextAnswer("OK"))
                Case "DialogForm"
                    CType(Field(form, "owner"), FolderBrowserDialog).SelectedPath = NextAnswer(Nothing)
                    Click(form, "OK")
                Case "Form"
                    form.Controls.OfType(Of TextBox)().First().Text = NextAnswer("")
                    Click(form, "OK")
            End Select
        Next
    End Sub

    Private Function NextAnswer(ByVal none As String) As String
        Return If(answers.Count > 0, answers.Dequeue(), none)
    End Function

    Private Shared Function Field(ByVal form As Form, ByVal name As String) As Object
        Return form.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal button As String)
        form.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
