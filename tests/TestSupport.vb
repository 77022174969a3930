Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One sample install for the whole test process: a private HOME and Mono registry, then the
''' repository's install.sh into a temporary folder, as the README installs the programs.
''' </summary>
Public Module Sandbox

    Public Root As String
    Public InstallDir As String

    Public Sub Ensure()
        If Root IsNot Nothing Then Exit Sub
        Root = Path.Combine(Path.GetTempPath(), "xamtests-" & Process.GetCurrentProcess().Id)
        InstallDir = Path.Combine(Root, "inst")
        Directory.CreateDirectory(Root)
        Environment.SetEnvironmentVariable("HOME", Path.Combine(Root, "home"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
        ' Mono reads HOME once at start-up; its user registry store is pointed at the new HOME here.
        GetType(Microsoft.Win32.Registry).Assembly.GetType("Microsoft.Win32.KeyHandler") _
            .GetField("user_store", BindingFlags.NonPublic Or BindingFlags.Static) _
            .SetValue(Nothing, Path.Combine(Root, "home", ".mono", "registry"))
        Install()
    End Sub

    ''' <summary>Runs install.sh again, restoring the sample databases, files and settings.</summary>
    Public Sub Install()
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "install.sh"))
            repo = Path.GetDirectoryName(repo.TrimEnd("/"c))
        Loop
        Dim psi As New ProcessStartInfo("bash", """" & Path.Combine(repo, "install.sh") & """ """ & InstallDir & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            Dim errText As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("install.sh failed: " & errText)
        End Using
    End Sub

    ''' <summary>Creates and shows the main window as the program does, and lets it finish loading.</summary>
    Public Function OpenMain() As Xam07M_S.frmMain
        Ensure()
        Dim f As New Xam07M_S.frmMain
        f.Show()
        Pump(1500)
        Return f
    End Function

    ''' <summary>Processes window messages for the given time.</summary>
    Public Sub Pump(ByVal iMilliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(iMilliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>Calls a handler of the form that no control can raise from a test (LostFocus, mouse).</summary>
    Public Sub Raise(ByVal f As Form, ByVal sHandler As String, ByVal sender As Object, ByVal e As EventArgs)
        f.GetType().GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {sender, e})
    End Sub

    ''' <summary>Runs a query on a database file of the sample install with sqlite3 and returns its output.</summary>
    Public Function Sql(ByVal sDbFile As String, ByVal sQuery As String) As String
        Dim psi As New ProcessStartInfo("sqlite3", """" & Path.Combine(InstallDir, "Mathematics", sDbFile) & """ """ & sQuery & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.StandardOutputEncoding = Text.Encoding.UTF8
        Using p As Process = Process.Start(psi)
            Dim sOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return sOut.Trim()
        End Using
    End Function

    ''' <summary>The rows bound to a grid of the main window.</summary>
    Public Function GridRows(ByVal grid As DataGrid) As DataTable
        Return CType(grid.DataSource, DataSet).Tables(grid.DataMember)
    End Function

End Module

''' <summary>
''' Answers the program's modal dialogs while a test runs: each message box is recorded and
''' answered with the next text of Answers (or Answer), and any other modal form is handed to
''' OnForm. Create it on the test's thread before the call that shows the dialog.
''' </summary>
Public NotInheritable Class DialogWatcher
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Public Answer As String = "OK"
    Public OnForm As Action(Of Form)
    Private WithEvents pv_Timer As New Timer With {.Interval = 50}

    Public Sub New()
        pv_Timer.Start()
    End Sub

    Private Sub pv_Timer_Tick(sender As Object, e As EventArgs) Handles pv_Timer.Tick
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.GetType().FullName = "System.Windows.Forms.MessageBox+MessageBoxForm" Then
                If Not f.Visible Then Continue For
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim want As String = If(Answers.Count > 0, Answers.Dequeue(), Answer)
                Dim buttons As New List(Of Button)
                For Each c As Control In f.Controls
                    If TypeOf c Is Button Then buttons.Add(CType(c, Button))
                Next
                Dim target As Button = buttons.Find(Function(b) b.Text = want)
                If target Is Nothing Then target = buttons(0)
                target.PerformClick()
                Exit For
            ElseIf f.Modal AndAlso f.Visible AndAlso OnForm IsNot Nothing Then
                OnForm(f)
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pv_Timer.Stop()
        pv_Timer.Dispose()
    End Sub

End Class
