Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program finds its files beside the program that runs (Application.StartupPath), and the
''' test host runs from the SDK's folder: so each test runs again in a process of its own,
''' started from this folder, where the program's files are.
''' </summary>
Friend Module TestProcess

    Private ReadOnly Folder As String = Path.GetDirectoryName(GetType(TestProcess).Assembly.Location)

    ''' <summary>Runs the test named in the arguments, as a user starts the program: -optok alone is that job's test.</summary>
    Public Function Main(ByVal args() As String) As Integer
        If args.Length = 1 Then args = {"MainTests", "OptOkShowsTheLoadOkMessageAndCloses"}
        Dim type As Type = GetType(TestProcess).Assembly.GetType("MzUltimateBooster.Tests." & args(0))
        Dim test As Object = Activator.CreateInstance(type)
        Try
            type.GetMethod(args(1)).Invoke(test, Nothing)
            Return 0
        Catch ex As Reflection.TargetInvocationException
            Console.WriteLine(ex.InnerException)
            Return 1
        Finally
            CType(test, IDisposable).Dispose()
        End Try
    End Function

    ''' <summary>
    ''' In the test host, runs the calling test in a process started from this folder, fails when it
    ''' fails, and returns True; in that process, returns False and the test goes on.
    ''' </summary>
    Public Function RanInProgramFolder(ByVal test As Object, Optional ByVal arguments As String = Nothing, <Runtime.CompilerServices.CallerMemberName> Optional ByVal name As String = "") As Boolean
        If Application.StartupPath = Folder Then Return False
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(Folder, Path.GetFileName(GetType(TestProcess).Assembly.Location)) & """ " & If(arguments, test.GetType().Name & " " & name)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Folder}
        Using child As Process = Process.Start(start)
            Dim output As String = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Assert.True(child.ExitCode = 0, output)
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
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private ReadOnly answered As New HashSet(Of Form)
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

    ''' <summary>Starts afresh: no forms, the scratch folders empty, no answers left.</summary>
    Public Sub Reset()
        For Each name As String In {"OptDlg", "About", "Main"}
            Forms.GetType().GetProperty(name).SetValue(Forms, Nothing)
        Next
        answers.Clear()
        Messages.Clear()
        For Each folder As String In {"tmp", "windir", "appdata"}
            Dim path As String = "/tmp/MzUltimateBooster.Tests/" & folder
            If Directory.Exists(path) Then Directory.Delete(path, True)
        Next
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Gartalin Ultimate Tools", False)
        If Directory.Exists(Application.StartupPath & "/Reports") Then Directory.Delete(Application.StartupPath & "/Reports", True)
    End Sub

    ''' <summary>Answers the next message boxes with these results, in turn.</summary>
    Public Sub Answer(ParamArray results() As DialogResult)
        For Each result As DialogResult In results
            answers.Enqueue(result)
        Next
        Answerer.Start()
    End Sub

    Private Sub AnswerOpenBox() Handles Answerer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name <> "MessageBoxForm" OrElse Not box.Visible Then Continue For
            If answers.Count > 0 AndAlso answered.Add(box) Then
                Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.DialogResult = answers.Dequeue()
            End If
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

    ''' <summary>The text of a tag in Languages\English.xml.</summary>
    Public Function English(ByVal tag As String) As String
        Dim doc As New Xml.XmlDocument
        doc.Load(Application.StartupPath & "/Languages/English.xml")
        Return doc.SelectSingleNode("MzUltimateTools/MzUltimateBooster/" & tag).InnerText
    End Function

End Module
