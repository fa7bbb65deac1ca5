Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports ClassSchedule

''' <summary>
''' Runs every test's window work on one long-lived UI thread, as the program does, and reaches the
''' program's own members and default form instances (My.Forms) by reflection.
''' </summary>
Public Module Harness
    Public Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread

    ''' <summary>Runs the action on the UI thread and rethrows what it threw.</summary>
    Public Sub OnUI(ByVal action As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          For Each a In work.GetConsumingEnumerable()
                                              a()
                                          Next
                                      End Sub)
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.IsBackground = True
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         ' A window left waiting for an answer after a minute fails the test instead
                         ' of hanging the run.
                         Dim stuck As String = Nothing
                         Dim watchdog As New Windows.Forms.Timer With {.Interval = 60000}
                         AddHandler watchdog.Tick, Sub()
                                                       For Each modal In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                                           stuck = If(stuck, "a window was left open: " & modal.GetType().Name & " " & modal.Text)
                                                           modal.Close()
                                                       Next
                                                   End Sub
                         watchdog.Start()
                         Try
                             action()
                         Catch ex As Exception
                             failure = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                         Finally
                             watchdog.Dispose()
                         End Try
                         If stuck IsNot Nothing Then failure = New Exception(stuck, failure)
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The program's default instance of a form, as My.Forms gives it.</summary>
    Public Function MyForm(ByVal name As String) As Form
        Dim forms = GetType(FormClassSchedule).Assembly.GetType("ClassSchedule.My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty(name, Flags).GetValue(forms), Form)
    End Function

    ''' <summary>The main window, shown, with a new empty plan.</summary>
    Public Function MainWindow() As FormClassSchedule
        Dim f = CType(MyForm("FormClassSchedule"), FormClassSchedule)
        If Not f.Visible Then f.Show()
        ' File dialogs open on an empty folder: Mono's dialog can deadlock on closing while it
        ' still makes thumbnails of the images in the folder it lists.
        Dim empty = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        For Each dialog In f.GetType().GetFields(Flags).Select(Function(x) TryCast(x.GetValue(f), FileDialog)).Where(Function(x) x IsNot Nothing)
            dialog.InitialDirectory = empty
        Next
        f.askToSave = False
        f.XtraTabControl.SelectedTabPage = f.XtraTabPageTree
        Call_(f, "ToolStripMenuItemNew_Click", Nothing, EventArgs.Empty)
        Application.DoEvents()
        Return f
    End Function

    Public Function Get_(ByVal o As Object, ByVal name As String) As Object
        Dim t = o.GetType()
        While t IsNot Nothing
            Dim p = t.GetProperty(name, Flags Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            Dim fi = t.GetField(name, Flags Or BindingFlags.DeclaredOnly)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingMemberException(name)
    End Function

    Public Sub Set_(ByVal o As Object, ByVal name As String, ByVal value As Object)
        Dim fi = o.GetType().GetField(name, Flags)
        If fi IsNot Nothing Then fi.SetValue(o, value) Else o.GetType().GetProperty(name, Flags).SetValue(o, value)
    End Sub

    Public Function Call_(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m = o.GetType().GetMethods(Flags).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(o, args)
    End Function

    ''' <summary>
    ''' Runs the action; while it waits in a modal window (a dialog or a message box), answer is
    ''' called once with that window on the UI thread and should fill and close it. Returns the
    ''' windows answered, in order.
    ''' </summary>
    Public Function WithDialogs(ByVal action As Action, ByVal ParamArray answers() As Action(Of Form)) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim failure As Exception = Nothing
        Dim before = Application.OpenForms.Cast(Of Form)().ToList()
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso Not seen.Contains(x))
                                   If modal Is Nothing OrElse seen.Count >= answers.Length Then Return
                                   seen.Add(modal)
                                   Dim answer = answers(seen.Count - 1)
                                   ' Answered after the tick returns, so a window the answer opens is answered too.
                                   modal.BeginInvoke(Sub()
                                                         Try
                                                             answer(modal)
                                                         Catch ex As Exception
                                                             failure = If(failure, ex)
                                                             modal.Close()
                                                         End Try
                                                     End Sub)
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return seen
    End Function

    ''' <summary>
    ''' Runs the action; if it still runs after the given seconds, rescue is called once to end the
    ''' wait it is stuck in. Returns whether rescue was needed.
    ''' </summary>
    Public Function Rescued(ByVal seconds As Integer, ByVal action As Action, ByVal rescue As Action) As Boolean
        Dim needed As Boolean
        Dim timer As New Windows.Forms.Timer With {.Interval = seconds * 1000}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   needed = True
                                   rescue()
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return needed
    End Function

    ''' <summary>Hands the control a window message as its window would: typed characters, a right-click.</summary>
    Public Sub Send(ByVal c As Control, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
        GetType(Control).GetMethod("WndProc", Flags).Invoke(c, {Message.Create(c.Handle, msg, New IntPtr(wParam), New IntPtr(lParam))})
    End Sub

    ''' <summary>Every control of a window, nested ones included.</summary>
    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>A section on one day (0 = Monday) and time, with an optional midterm date.</summary>
    Public Function NewSection(ByVal code As String, ByVal name As String, ByVal number As Integer, ByVal day As Integer,
                               ByVal timeFrom As String, ByVal timeTo As String, Optional ByVal midterm As String = Nothing) As Section
        Dim s As New Section
        s.code = code : s.name = name : s.credit = 3 : s.require = True : s.section = number
        s.building = "ENG3" : s.room = "318" : s.teacher = "สมชาย"
        s.day(day) = True : s.dayInput(day) = True
        s.timePeriod(day).setTime(timeFrom, timeTo) : s.timeInput.setTime(timeFrom, timeTo)
        If midterm IsNot Nothing Then s.dayMidterm = CDate(midterm) : s.timeMidterm.setTime("09:00", "12:00")
        Return s
    End Function

    ''' <summary>The tree as text, one node a line, each with its back colour's name.</summary>
    Public Function TreeText(ByVal f As FormClassSchedule) As String
        Dim sb As New Text.StringBuilder
        For Each n As TreeNode In f.TreeViewSubject.Nodes
            sb.AppendLine(n.Text & " [" & n.BackColor.Name & "]")
            For Each c As TreeNode In n.Nodes
                sb.AppendLine("  " & c.Text & " [" & c.BackColor.Name & "]")
            Next
        Next
        Return sb.ToString()
    End Function
End Module

''' <summary>
''' Disposes the program's windows on the UI thread once all tests have run, hidden default
''' instances too, so that none is left for Mono's finalizer to dispose at exit.
''' </summary>
Public Class UIFixture
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub()
                 Dim forms = GetType(FormClassSchedule).Assembly.GetType("ClassSchedule.My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing)
                 Dim instances = forms.GetType().GetFields(Flags).Select(Function(x) TryCast(x.GetValue(forms), Form))
                 For Each f In Application.OpenForms.Cast(Of Form)().Reverse().Concat(instances).Where(Function(x) x IsNot Nothing).Distinct().ToList()
                     f.Dispose()
                 Next
             End Sub)
    End Sub
End Class

<CollectionDefinition("UI")>
Public Class UICollection
    Implements ICollectionFixture(Of UIFixture)
End Class
