Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts with no data folder, no "nta" settings and a new Form1, and gets back what was
''' there before. Everything runs on one thread that owns every form; message boxes that open on it
''' are recorded and answered with Reply, and each modal dialog is handed once to OnDialog.
''' </summary>
Public MustInherit Class Sandbox
    Implements IDisposable

    Private Shared ReadOnly work As New BlockingCollection(Of Action)
    Private Shared ReadOnly uiThread As Thread = StartUiThread()
    Private Shared ReadOnly Sections As String() = {"reg", "base", "syotoku", "gensen", "jouto", "souzoku", "zaisan", "houjin", "syouhi", "inshi", "houtei"}
    Protected Shared ReadOnly Site As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Sandbox).Assembly.Location), "../../../../stubs/nta/www/law/shitsugi"))
    Protected Shared ReadOnly Messages As New List(Of String)
    Protected Shared Reply As DialogResult
    Protected Shared OnDialog As Action(Of Form)
    Private Shared ReadOnly handled As New List(Of Form)
    Private ReadOnly data As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ntaQA")
    Private ReadOnly saved As New List(Of String())
    Private ReadOnly dates As New Dictionary(Of String, Date)

    Protected Sub New()
        If Directory.Exists(data) Then Directory.Move(data, data & ".saved")
        For Each section In Sections
            Dim values = GetAllSettings("nta", section)
            If values Is Nothing Then Continue For
            For i = 0 To values.GetUpperBound(0)
                saved.Add({section, values(i, 0), values(i, 1)})
            Next
        Next
        ClearSettings()
        For Each index In Directory.GetFiles(Site, "01.htm", SearchOption.AllDirectories)
            dates(index) = File.GetLastWriteTimeUtc(index)
        Next
        Messages.Clear()
        Reply = DialogResult.OK
        OnDialog = Nothing
        handled.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub()
                 With Global.ntaQA.My.MyProject.Forms
                     .regist = Nothing
                     .rireki = Nothing
                     .Form2 = Nothing
                     .getting = Nothing
                     .Form1 = Nothing
                 End With
             End Sub)
        If Directory.Exists(data) Then Directory.Delete(data, True)
        If Directory.Exists(data & ".saved") Then Directory.Move(data & ".saved", data)
        ClearSettings()
        For Each value In saved
            SaveSetting("nta", value(0), value(1), value(2))
        Next
        For Each index In dates
            File.SetLastWriteTimeUtc(index.Key, index.Value)
        Next
    End Sub

    Private Shared Sub ClearSettings()
        Try
            DeleteSetting("nta")
        Catch ex As ArgumentException
        End Try
    End Sub

    ''' <summary>The program's main window, as the forms reach it (on the forms' thread).</summary>
    Protected Shared ReadOnly Property Main As ntaQA.Form1
        Get
            Return Global.ntaQA.My.MyProject.Forms.Form1
        End Get
    End Property

    ''' <summary>The names of the folders in the data folder, sorted.</summary>
    Protected Shared Function DataFolders() As IEnumerable(Of String)
        Return Directory.GetDirectories(DataFolderP).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n)
    End Function

    ''' <summary>
    ''' Runs the action on the forms' thread and rethrows what it threw. Default instances are kept
    ''' per thread, so Main is the program's window only there.
    ''' </summary>
    Protected Shared Sub OnUi(action As Action)
        If Thread.CurrentThread Is uiThread Then
            action()
            Return
        End If
        Dim failure As Exception = Nothing
        Using finished As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         finished.Set()
                     End Sub)
            finished.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Starts the program's main window, as its start does.</summary>
    Protected Shared Sub StartMain(Optional base As String = "1")
        If base <> "" Then SaveSetting("nta", "base", "data", base)
        OnUi(Sub() Main.Show())
    End Sub

    ''' <summary>Clicks the item as a person can: only while it is enabled (Mono's PerformClick does not check).</summary>
    Protected Shared Sub Click(item As ToolStripItem)
        If item.Enabled Then item.PerformClick()
    End Sub

    Private Shared Function StartUiThread() As Thread
        ' Mono writes changed settings to disk on timers due up to 3 s later. Ending the run while they
        ' fire lets Mono stop its timer thread mid-work, and the run then exits with 1 though all passed.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Thread.Sleep(4000)
        Dim t As New Thread(Sub()
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, AddressOf Answer
                                timer.Start()
                                For Each action In work.GetConsumingEnumerable()
                                    action()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Private Shared Sub Answer(sender As Object, e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(form.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)))
                form.DialogResult = Reply
            ElseIf form.Modal AndAlso OnDialog IsNot Nothing AndAlso Not handled.Contains(form) Then
                handled.Add(form)
                form.BeginInvoke(OnDialog, form)
            End If
        Next
    End Sub
End Class
