Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program finds its files beside the program that runs (Application.StartupPath), and the
''' test host runs from the SDK's folder: so each test runs again in a process of its own,
''' started from this folder, where the program's files are.
''' </summary>
Friend Module TestProcess

    ''' <summary>The tests' folder, where the program and its files are.</summary>
    Public ReadOnly Folder As String = Path.GetDirectoryName(GetType(TestProcess).Assembly.Location)

    ''' <summary>Runs the test named in the arguments; -optok alone, as a user starts the program with it, runs the -optok test.</summary>
    Public Function Main(ByVal args() As String) As Integer
        If args.Length = 1 Then args = {"MainTests", "OptOkShowsTheLoadOkMessageAndCloses"}
        Dim type As Type = GetType(TestProcess).Assembly.GetType("MzUltimateBooster.Tests." & args(0))
        Try
            type.GetMethod(args(1)).Invoke(Activator.CreateInstance(type), Nothing)
            Return 0
        Catch ex As Reflection.TargetInvocationException
            Console.WriteLine(ex.InnerException)
            Return 1
        End Try
    End Function

    ''' <summary>Whether this is the process started from this folder, where the tests run.</summary>
    Public ReadOnly Property InProgramFolder As Boolean
        Get
            Return Application.StartupPath = Folder
        End Get
    End Property

    ''' <summary>
    ''' In the test host, runs the calling test in a process started from this folder, fails when it
    ''' fails, and returns True; in that process, returns False and the test goes on.
    ''' </summary>
    Public Function RanInProgramFolder(ByVal test As Object, Optional ByVal arguments As String = Nothing, <Runtime.CompilerServices.CallerMemberName> Optional ByVal name As String = "") As Boolean
        If InProgramFolder Then Return False
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(Folder, Path.GetFileName(GetType(TestProcess).Assembly.Location)) & """ " & If(arguments, test.GetType().Name & " " & name)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Folder}
        ' The stand-ins that the program calls by name (sc, netsh) are on its PATH.
        start.EnvironmentVariables("PATH") = Path.GetFullPath(Path.Combine(Folder, "../../../../stubs/path")) & ":" & start.EnvironmentVariables("PATH")
        Using child As Process = Process.Start(start)
            Dim output As Threading.Tasks.Task(Of String) = child.StandardOutput.ReadToEndAsync()
            If Not child.WaitForExit(180000) Then child.Kill()
            child.WaitForExit()
            Assert.True(child.ExitCode = 0, output.Result)
        End Using
        Return True
    End Function

End Module

''' <summary>
''' Drives the program's forms on the test's thread as a user does: the forms are the program's
''' own default instances, and its message boxes are answered here.
''' </summary>
Friend Module Ui

    Public Const ToolsKey As String = "HKEY_CURRENT_USER\Software\Gartalin Ultimate Tools"
    Public Const Scratch As String = "/tmp/MzUltimateBooster.Tests/"
    ''' <summary>A form to close once every answer is given and no box is open, such as OptDlg at its end.</summary>
    Public CloseOnceAnswered As String
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private ReadOnly answered As New Dictionary(Of Form, DialogResult)
    Private WithEvents Answerer As New Timer With {.Interval = 50}

    Private ReadOnly Property Forms As Object
        Get
            Dim myProject As Type = GetType(Main).Assembly.GetType("MzUltimateBooster.My.MyProject")
            Return myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        End Get
    End Property

    ''' <summary>The program's default instance of the form (My.Forms), made on first use.</summary>
    Public Function DefaultForm(ByVal name As String) As Form
        Return CType(Forms.GetType().GetProperty(name).GetValue(Forms), Form)
    End Function

    ''' <summary>
    ''' Starts afresh, in the process that runs the test and before it reads the registry: the
    ''' scratch folders, the registry, the reports and the stand-ins' log are emptied.
    ''' </summary>
    Public Sub Reset()
        If Not InProgramFolder Then Return
        For Each folder As String In {"tmp", "windir", "appdata", "home", "registry", "drive"}
            If Directory.Exists(Scratch & folder) Then Directory.Delete(Scratch & folder, True)
        Next
        If Directory.Exists(Application.StartupPath & "/Reports") Then Directory.Delete(Application.StartupPath & "/Reports", True)
        File.Delete(Folder & "/stand-ins.log")
    End Sub

    ''' <summary>Answers the next message boxes with these results, in turn.</summary>
    Public Sub Answer(ParamArray results() As DialogResult)
        For Each result As DialogResult In results
            answers.Enqueue(result)
        Next
        Answerer.Start()
    End Sub

    Private Sub AnswerOpenBox() Handles Answerer.Tick
        If answers.Count = 0 AndAlso answered.Count = 0 AndAlso CloseOnceAnswered IsNot Nothing Then
            Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(form) form.Name = CloseOnceAnswered)?.Close()
        End If
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not {"MessageBoxForm", "About"}.Contains(box.GetType().Name) OrElse Not box.Visible Then Continue For
            If Not answered.ContainsKey(box) AndAlso answers.Count > 0 Then
                Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, box.Name, CStr(text.GetValue(box))))
                answered(box) = answers.Dequeue()
                Dim shown As Form = box
                AddHandler shown.VisibleChanged, Sub() If Not shown.Visible Then answered.Remove(shown)
            End If
            ' Given again at each tick until the box has closed: one given before its loop runs is lost.
            If answered.ContainsKey(box) Then box.DialogResult = answered(box)
        Next
    End Sub

    ''' <summary>Opens the main window as the program does, and lets it settle.</summary>
    Public Function StartMain() As Main
        Dim window As Main = CType(DefaultForm("Main"), Main)
        window.Show()
        Application.DoEvents()
        Return window
    End Function

    ''' <summary>A control of a form, found by its name.</summary>
    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>A member of the program that the tests cannot reach by name, such as a form's menu.</summary>
    Public Function Member(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(owner), T)
    End Function

    ''' <summary>Opens the Settings menu with the Settings button.</summary>
    Public Function OpenSettings(ByVal window As Main) As ContextMenuStrip
        Find(Of Button)(window, "KryptonButton3").PerformClick()
        Application.DoEvents()
        Return Member(Of ContextMenuStrip)(window, "ContextMenuStrip2")
    End Function

    ''' <summary>The texts of a menu's items, and which of them are ticked.</summary>
    Public Function Items(ByVal menu As ToolStripMenuItem) As String()
        Return menu.DropDownItems.OfType(Of ToolStripMenuItem).Select(Function(item) item.Text & If(item.Checked, " *", "")).ToArray()
    End Function

    ''' <summary>Clicks the item of a menu that has this text.</summary>
    Public Sub Choose(ByVal menu As ToolStripMenuItem, ByVal text As String)
        menu.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(item) item.Text = text).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The lines that the stand-ins of the other programs have logged, waiting a while for them.</summary>
    Public Function StandInsLog(ByVal lines As Integer) As String()
        Dim log As String = Folder & "/stand-ins.log"
        For attempt As Integer = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= lines Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return File.ReadAllLines(log)
    End Function

    ''' <summary>The text of a tag in Languages\English.xml.</summary>
    Public Function English(ByVal tag As String) As String
        Dim doc As New Xml.XmlDocument
        doc.Load(Folder & "/Languages/English.xml")
        Return doc.SelectSingleNode("MzUltimateTools/MzUltimateBooster/" & tag).InnerText
    End Function

End Module
