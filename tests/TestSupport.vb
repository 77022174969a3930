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

    ''' <summary>Runs a query on a database file of the sample install with sqlite3 and returns its output.</summary>
    Public Function Sql(ByVal sDbFile As String, ByVal sQuery As String) As String
        Return Output("sqlite3", """" & Path.Combine(InstallDir, "Mathematics", sDbFile) & """ """ & sQuery & """")
    End Function

    ''' <summary>Runs a command, waits for it and returns its output (UTF-8), trimmed.</summary>
    Public Function Output(ByVal sFile As String, ByVal sArgs As String) As String
        Dim psi As New ProcessStartInfo(sFile, sArgs)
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
    Private ReadOnly pv_Busy As New List(Of Form)

    Public Sub New()
        pv_Timer.Start()
    End Sub

    Private Sub pv_Timer_Tick(sender As Object, e As EventArgs) Handles pv_Timer.Tick
        ' The newest form first, so a message box over a modal dialog is answered before the dialog.
        Dim forms As New ArrayList(Application.OpenForms)
        forms.Reverse()
        For Each f As Form In forms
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
            ElseIf f.Modal AndAlso f.Visible AndAlso OnForm IsNot Nothing AndAlso Not pv_Busy.Contains(f) _
                    AndAlso CBool(GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)) Then
                ' (Mono's flag for a form whose Load has finished and Shown was raised)
                ' Run outside this tick, so a message box that the handling opens is answered too.
                Dim target As Form = f
                pv_Busy.Add(target)
                target.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             OnForm(target)
                                                         Finally
                                                             pv_Busy.Remove(target)
                                                         End Try
                                                     End Sub))
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pv_Timer.Stop()
        pv_Timer.Dispose()
    End Sub

End Class

''' <summary>Reaches the forms' private handlers, controls and fields, and mdlCommon, by name.</summary>
Friend Module FormMembers

    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private Const BF As BindingFlags = Flags Or BindingFlags.Static
    Private ReadOnly Common As Type = GetType(Xam07M_S.frmMain).Assembly.GetType("Xam07M_S.mdlCommon")

    ''' <summary>A control (property) or field of a form, also one declared in a base class.</summary>
    Public Function Ctl(Of T)(o As Object, name As String) As T
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return CType(p.GetValue(o), T)
        Dim oType As Type = o.GetType()
        Do While oType.GetField(name, Flags) Is Nothing
            oType = oType.BaseType
        Loop
        Return CType(oType.GetField(name, Flags).GetValue(o), T)
    End Function

    Public Function Fld(o As Object, name As String) As Object
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Public Sub SetFld(o As Object, name As String, value As Object)
        o.GetType().GetField(name, Flags).SetValue(o, value)
    End Sub

    ''' <summary>Calls a handler or routine of a form that no control can raise from a test.</summary>
    Public Function Run(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    ''' <summary>Calls a routine of mdlCommon.</summary>
    Public Function CallCommon(ByVal sName As String, ByVal ParamArray args() As Object) As Object
        Return Common.GetMethod(sName, BF).Invoke(Nothing, args)
    End Function

    ''' <summary>A field of the subject settings strctMySubject.</summary>
    Public Function Subject(ByVal sField As String) As Object
        Dim s As Object = Common.GetField("strctMySubject", BF).GetValue(Nothing)
        Return s.GetType().GetField(sField, BF).GetValue(s)
    End Function

    ''' <summary>Starts the program's main form on the sample install, as the program does.</summary>
    Public Function StartMain() As Xam07M_S.frmMain
        Sandbox.Ensure()
        Dim f As New Xam07M_S.frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Index of the row whose question code (column 21) is sCode.</summary>
    Public Function RowOf(grid As DataGrid, sCode As String) As Integer
        Dim t As DataTable = GridRows(grid)
        For i As Integer = 0 To t.Rows.Count - 1
            If CStr(t.Rows(i)(21)) = sCode Then Return i
        Next
        Return -1
    End Function

    Public Function Codes(grid As DataGrid) As String
        Dim l As New List(Of String)
        For Each r As DataRow In GridRows(grid).Rows
            l.Add(CStr(r(21)))
        Next
        Return String.Join(",", l)
    End Function

    ''' <summary>
    ''' A left click (iClicks = 2: a double click) at a point of a control, sent as the window messages
    ''' of a real click: the control's own handling (focus, its mouse processing) runs, then the
    ''' program's handlers.
    ''' </summary>
    Public Sub SendClick(c As Control, p As Point, Optional iClicks As Integer = 1)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", Flags)
        Dim lParam As New IntPtr((p.Y << 16) Or (p.X And &HFFFF))
        For Each iMsg As Integer In If(iClicks = 2, {&H201, &H202, &H203, &H202}, {&H201, &H202})
            wndProc.Invoke(c, {Message.Create(c.Handle, iMsg, New IntPtr(If(iMsg = &H202, 0, 1)), lParam)})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>The middle of a cell of a grid, in the grid's coordinates.</summary>
    Public Function CellPoint(grid As DataGrid, iRow As Integer, iCol As Integer) As Point
        Dim r As Rectangle = grid.GetCellBounds(iRow, iCol)
        Return New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    ''' <summary>Whether the screen shows a check mark in the middle of a cell.</summary>
    Public Function CheckShown(grid As DataGrid, iRow As Integer, iCol As Integer) As Boolean
        Sandbox.Pump(200)
        Dim p As Point = grid.PointToScreen(CellPoint(grid, iRow, iCol))
        Using bmp As New Bitmap(9, 9), g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(p.X - 4, p.Y - 4, 0, 0, bmp.Size)
            For y As Integer = 0 To 8
                For x As Integer = 0 To 8
                    If bmp.GetPixel(x, y).GetBrightness() < 0.3 Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    ''' <summary>Runs xdotool (real X input) and returns its output.</summary>
    Public Function Xdo(ByVal sArgs As String) As String
        Return Sandbox.Output("xdotool", sArgs)
    End Function

    ''' <summary>The X window named sName, or "" (xdotool's own search matches no Japanese name).</summary>
    Public Function XWindow(ByVal sName As String) As String
        Dim ids() As String = Xdo("search --name .").Split(ChrW(10))
        Dim names() As String = Xdo("search --name . getwindowname %@").Split(ChrW(10))
        Dim i As Integer = Array.IndexOf(names, sName)
        Return If(i >= 0 AndAlso ids.Length = names.Length, ids(i), "")
    End Function

    ''' <summary>
    ''' Drags with the real X pointer from a point of one control to a point of another, while this
    ''' thread goes on handling window messages (the drag loop among them). A drag that still runs
    ''' after the release (one that was started again) is cancelled with Escape.
    ''' </summary>
    Public Sub RealDrag(src As Control, pFrom As Point, dst As Control, pTo As Point)
        ' Each new form opens lower on the screen than the last; back to the corner, so both points are on it.
        src.FindForm().Location = Point.Empty
        Sandbox.Pump(300)
        Dim a As Point = src.PointToScreen(pFrom), b As Point = dst.PointToScreen(pTo)
        Dim tPumped As Date = Now
        Dim mover As New Threading.Thread(Sub()
                                              Xdo("mousemove " & a.X & " " & a.Y & " mousedown 1")
                                              For i As Integer = 1 To 6
                                                  Threading.Thread.Sleep(150)
                                                  Xdo("mousemove " & (a.X + (b.X - a.X) * i \ 6) & " " & (a.Y + (b.Y - a.Y) * i \ 6))
                                              Next
                                              Threading.Thread.Sleep(300)
                                              Xdo("mouseup 1")
                                              For i As Integer = 1 To 5
                                                  Threading.Thread.Sleep(500)
                                                  If (Now - tPumped).TotalMilliseconds < 300 Then Exit For
                                                  Xdo("key Escape")
                                              Next
                                          End Sub)
        mover.Start()
        Do While mover.IsAlive
            tPumped = Now
            Sandbox.Pump(50)
        Loop
        Sandbox.Pump(300)
    End Sub

    ''' <summary>Presses and releases the mouse on a cell of a grid through its own handlers.</summary>
    Public Sub ClickCell(f As Form, gridName As String, iRow As Integer, iCol As Integer, Optional button As MouseButtons = MouseButtons.Left, Optional upRow As Integer = -2)
        Dim grid As DataGrid = Ctl(Of DataGrid)(f, gridName)
        Dim r As Rectangle = grid.GetCellBounds(iRow, iCol)
        Run(f, gridName & "_MouseDown", grid, New MouseEventArgs(button, 1, r.X + 3, r.Y + r.Height \ 2, 0))
        If upRow = -2 Then upRow = iRow
        r = grid.GetCellBounds(upRow, iCol)
        Run(f, gridName & "_MouseUp", grid, New MouseEventArgs(button, 1, r.X + 3, r.Y + r.Height \ 2, 0))
        Application.DoEvents()
    End Sub

End Module
