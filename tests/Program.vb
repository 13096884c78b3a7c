Imports System.Collections.Concurrent
Imports System.Threading

''' <summary>
''' Drives the program's own default forms. Each test body runs on one STA thread, because the
''' default instances belong to the thread that asks for them, and that thread pumps the messages
''' that bring the BackgroundWorker's completion back.
''' </summary>
Friend Module Program

    Private ReadOnly work As New BlockingCollection(Of Action)

    ''' <summary>
    ''' Where reports go "In Documents".
    ''' </summary>
    Friend ReadOnly DocsReports As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Easy Folder Snapshot")

    Sub New()
        Dim uiThread As New Thread(Sub()
                                       For Each body In work.GetConsumingEnumerable()
                                           body()
                                       Next
                                   End Sub) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
    End Sub

    Sub OnUi(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Sub Pump(condition As Func(Of Boolean))
        Dim limit = Date.Now.AddSeconds(60)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' Points appdata at the folder and shows a new default Form1, as the program's start does, then
    ''' waits until the run that Form1_Shown starts for the command line has ended.
    ''' </summary>
    Function Start(appdata As String) As Form1
        Environment.SetEnvironmentVariable("appdata", appdata)
        Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.InstalledUICulture
        Dim forms = Global.EasyFolderSnapshot.My.MyProject.Forms
        forms.Form1 = Nothing
        forms.Form2 = Nothing
        Dim form = forms.Form1
        Dim shown = False
        AddHandler form.Shown, Sub() shown = True
        form.Show()
        Pump(Function() shown AndAlso form.ButtonFolder.Text = form.ButtonFolder.Tag)
        Return form
    End Function

    ''' <summary>
    ''' Runs the body on the UI thread with a new default Form1 that keeps its settings in a new folder.
    ''' </summary>
    Sub WithForm(body As Action(Of Form1))
        OnUi(Sub()
                 Dim form = Start(NewFolder())
                 body(form)
                 form.Close()
             End Sub)
    End Sub

    ''' <summary>
    ''' Raises one of a control's events as the user would, through its protected On… method.
    ''' </summary>
    Sub Raise(control As Control, onEvent As String, args As EventArgs)
        control.GetType().GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {args})
    End Sub

    ''' <summary>
    ''' Drops the paths on Form1's panel and waits until the run ends. Reports open only "In IE", since
    ''' the default viewer can't be started here.
    ''' </summary>
    Sub Drop(form As Form1, ParamArray paths As String())
        BeginDrop(form, paths)
        WaitForRunEnd(form)
    End Sub

    ''' <summary>
    ''' Waits until Form1's run has ended, which gives the Open button its caption back.
    ''' </summary>
    Sub WaitForRunEnd(form As Form1)
        Pump(Function() form.ButtonFolder.Text = form.ButtonFolder.Tag)
    End Sub

    Sub BeginDrop(form As Form1, paths As String())
        form.CheckOpenOnViewer.Checked = form.CheckUseIE.Checked
        Dim drag As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        Raise(form.Panel1, "OnDragEnter", drag)
        Raise(form.Panel1, "OnDragDrop", drag)
    End Sub

    ''' <summary>
    ''' Drops the folder and returns the text of its one report in the Documents folder.
    ''' </summary>
    Function ReportOf(form As Form1, folder As String) As String
        Drop(form, folder)
        Return Assert.Single(TakeReports(folder))
    End Function

    ''' <summary>
    ''' The texts of the folder's reports in the Documents folder, which are deleted once read.
    ''' </summary>
    Function TakeReports(folder As String) As String()
        Dim files = Directory.GetFiles(DocsReports, Path.GetFileName(folder) & " - *.htm")
        Dim texts = files.Select(Function(f) File.ReadAllText(f)).ToArray()
        For Each f In files
            File.Delete(f)
        Next
        Return texts
    End Function

End Module
