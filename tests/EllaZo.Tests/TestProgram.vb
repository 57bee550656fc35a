Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program for the tests as My.MyApplication runs it: FrmObteTra's default instance on
''' one UI thread, started once. Message boxes and other modal dialogs that the code opens are
''' recorded and closed, so no test waits on a click.
''' </summary>
Public Module TestProgram
    Private UiControl As Control
    Private Watcher As System.Threading.Timer
    Private Started As Boolean

    ''' <summary>The text of each message box the program showed, oldest first.</summary>
    Public ReadOnly MessageBoxes As New List(Of String)

    ''' <summary>Set by a test to deal with a modal form (other than a message box); returns True when handled.</summary>
    Public DialogHandler As Func(Of Form, Boolean)

    Public ReadOnly Property ExeFolder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        End Get
    End Property

    Public ReadOnly Property ConfigFolder As String
        Get
            Return ExeFolder & "/config"
        End Get
    End Property

    ''' <summary>Runs f on the UI thread and returns its result.</summary>
    Public Function OnUi(Of T)(f As Func(Of T)) As T
        EnsureUiThread()
        Dim result As T
        Dim failure As Exception = Nothing
        UiControl.Invoke(New Action(Sub()
                                        Try
                                            result = f()
                                        Catch ex As Exception
                                            failure = ex
                                        End Try
                                    End Sub))
        If failure IsNot Nothing Then Throw New Exception("On the UI thread: " & failure.Message, failure)
        Return result
    End Function

    Public Sub OnUi(a As Action)
        OnUi(Function()
                 a()
                 Return True
             End Function)
    End Sub

    Private Sub EnsureUiThread()
        SyncLock MessageBoxes
            If UiControl IsNot Nothing Then Exit Sub
            Dim ready As New ManualResetEvent(False)
            Dim ui As New Thread(Sub()
                                     UiControl = New Control()
                                     UiControl.CreateControl()
                                     Dim h = UiControl.Handle
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
            ui.IsBackground = True
            ui.SetApartmentState(ApartmentState.STA)
            ui.Start()
            ready.WaitOne()
            Watcher = New System.Threading.Timer(Sub() UiControl.BeginInvoke(New Action(AddressOf CloseDialogs)), Nothing, 300, 300)
            ' Mono can hang unloading the test domain when it aborts the timer thread in the middle of a tick.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Watcher.Dispose()
        End SyncLock
    End Sub

    ''' <summary>Records and closes message boxes; hands other modal forms to DialogHandler.</summary>
    Private Sub CloseDialogs()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name.Contains("MessageBox") Then
                Dim text As String = f.Text
                Dim field = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                If field IsNot Nothing Then text = CStr(field.GetValue(f))
                SyncLock MessageBoxes
                    MessageBoxes.Add(text)
                End SyncLock
                f.DialogResult = DialogResult.OK
                f.Close()
            ElseIf f.Modal AndAlso DialogHandler IsNot Nothing Then
                DialogHandler(f)
            End If
        Next
    End Sub

    ''' <summary>The message boxes shown since the last call.</summary>
    Public Function TakeMessages() As List(Of String)
        SyncLock MessageBoxes
            Dim all As New List(Of String)(MessageBoxes)
            MessageBoxes.Clear()
            Return all
        End SyncLock
    End Function

    ''' <summary>A default instance from My.Forms, as the program's own code reaches its forms.</summary>
    Public Function DefaultForm(name As String) As Form
        Return OnUi(Function()
                        Dim project = GetType(EllaZo.FrmObteTra).Assembly.GetType("EllaZo.My.MyProject")
                        Dim forms = project.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
                        Return CType(forms.GetType().GetProperty(name).GetValue(forms), Form)
                    End Function)
    End Function

    ''' <summary>
    ''' Starts the program once, from a first run with no config folder, as My.MyApplication starts
    ''' it: FrmObteTra's default instance is shown, and its Load runs to the end.
    ''' </summary>
    Public Function Main() As EllaZo.FrmObteTra
        SyncLock MessageBoxes
            ' Each test starts here, with no message boxes left from the one before.
            MessageBoxes.Clear()
            If Not Started Then
                If Directory.Exists(ConfigFolder) Then Directory.Delete(ConfigFolder, True)
                Started = True
                Dim form = CType(DefaultForm("FrmObteTra"), EllaZo.FrmObteTra)
                OnUi(Sub() form.Show())
            End If
        End SyncLock
        Return CType(DefaultForm("FrmObteTra"), EllaZo.FrmObteTra)
    End Function

    ''' <summary>Calls a method of the form (Private ones too) on the UI thread.</summary>
    Public Function CallMethod(target As Object, name As String, ParamArray args() As Object) As Object
        Return OnUi(Function()
                        Dim method = target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
                        Try
                            Return method.Invoke(target, args)
                        Catch ex As TargetInvocationException
                            Throw ex.InnerException
                        End Try
                    End Function)
    End Function

    ''' <summary>A field or control of the form (Private ones too).</summary>
    Public Function Member(target As Object, name As String) As Object
        Return OnUi(Function()
                        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase
                        Dim prop = target.GetType().GetProperty(name, flags)
                        If prop IsNot Nothing Then Return prop.GetValue(target)
                        Return target.GetType().GetField(name, flags).GetValue(target)
                    End Function)
    End Function

    ''' <summary>Sets the text of a control of the form.</summary>
    Public Sub SetText(target As Object, controlName As String, text As String)
        Dim ctl = CType(Member(target, controlName), Control)
        OnUi(Sub() ctl.Text = text)
    End Sub

    ''' <summary>Clicks a button or link as the user would, whether or not it is on screen.</summary>
    Public Sub Click(target As Object, controlName As String)
        Dim ctl = CType(Member(target, controlName), Control)
        OnUi(Sub()
                 If TypeOf ctl Is LinkLabel Then
                     Dim link = CType(ctl, LinkLabel)
                     Dim args As New LinkLabelLinkClickedEventArgs(If(link.Links.Count > 0, link.Links(0), New LinkLabel.Link()))
                     GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, {args})
                 Else
                     GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
                 End If
             End Sub)
    End Sub

    ''' <summary>Waits until condition holds, letting the UI thread run; False after the timeout.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < until
            If condition() Then Return True
            Thread.Sleep(100)
        End While
        Return condition()
    End Function

    Private SageFolder As String

    ''' <summary>
    ''' Points the program at a copy of the sample Sage folder (stubs/SampleSage, one copy a test
    ''' run) as a user does: company path typed, its company ticked, user MANAGER / letmein.
    ''' </summary>
    Public Sub UseSampleCompany(form As EllaZo.FrmObteTra)
        If SageFolder Is Nothing Then
            SageFolder = Path.Combine(Path.GetTempPath(), "EllaZoSage" & DateTime.Now.Ticks)
            Dim sample = Path.GetFullPath(Path.Combine(ExeFolder, "../../../../../stubs/SampleSage"))
            For Each source In Directory.GetFiles(sample, "*", SearchOption.AllDirectories)
                Dim target = SageFolder & source.Substring(sample.Length)
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                File.Copy(source, target)
            Next
            File.WriteAllText(SageFolder & "/COMPANY", SageFolder & "/Company.000" & vbCrLf)
        End If
        SetText(form, "TxtPathToCompanyFile", SageFolder)
        Dim grid = CType(Member(form, "DataGridCompanies"), DataGridView)
        OnUi(Sub() grid.Rows(0).Cells(0).Value = True)
        CallMethod(form, "DataGridCompanies_CellContentClick", grid, New DataGridViewCellEventArgs(0, 0))
        SetText(form, "MskTxtBoxSage50UserName", "MANAGER")
        SetText(form, "MskTxtBoxSage50Password", "letmein")
    End Sub

    ''' <summary>The rows of a table of the form (dtValidation, dtImport), each as its cells' text.</summary>
    Public Function Rows(form As Object, table As String) As List(Of String())
        Dim dt = CType(Member(form, table), DataTable)
        Return OnUi(Function() dt.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray.Select(Function(v) If(IsDBNull(v), "", CStr(v))).ToArray()).ToList())
    End Function

    ''' <summary>Every control inside parent, nested ones too.</summary>
    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Module
