<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's form in a program folder of its own (the build's INI, catalog and
''' recordings), answers its message boxes and file dialogs as a user would, and reaches its
''' private members by reflection.
''' </summary>
Friend NotInheritable Class Driver
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public ReadOnly Folder As String
    Public Form As DigitSpan
    ''' <summary>Each message box shown, as "title|text".</summary>
    Public ReadOnly Boxes As New List(Of String)
    ''' <summary>Buttons to press in the coming message boxes; the first button when empty.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>The file that the next file dialog takes; Nothing cancels it.</summary>
    Public FileToPick As String
    ''' <summary>How often the form's own FormClosing let it close. The form is kept open all the same: its FormClosed ends the process.</summary>
    Public Closings As Integer
    ''' <summary>Runs on the UI thread every few milliseconds while the form waits.</summary>
    Public Script As Action
    Private ReadOnly OldDirectory As String = Environment.CurrentDirectory
    Private WithEvents DialogTimer As New System.Windows.Forms.Timer With {.Interval = 20}
    Private WithEvents ScriptTimer As New System.Windows.Forms.Timer With {.Interval = 20}

    ''' <summary>Runs a test body on a UI thread of its own.</summary>
    Public Shared Sub Run(body As Action(Of Driver), Optional catalog As String() = Nothing, Optional ini As String() = Nothing)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 ' An error in an event of the form fails the test instead of opening Mono's error dialog.
                                 AddHandler Application.ThreadException, Sub(sender, e) Throw New Exception(e.Exception.Message, e.Exception)
                                 Try
                                     Using d As New Driver(catalog, ini)
                                         body(d)
                                     End Using
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not ui.Join(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The form still waits after two minutes.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <param name="catalog">Lines "CODE text" that take the place of the shipped messages.</param>
    ''' <param name="ini">INI lines that take the place of the shipped ones.</param>
    Private Sub New(catalog As String(), ini As String())
        Dim build As String = Path.GetDirectoryName(New Uri(GetType(Driver).Assembly.CodeBase).LocalPath)
        Folder = Path.Combine(Path.GetTempPath(), "DigitSpan.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "Data"))
        Directory.CreateDirectory(Path.Combine(Folder, "Sounds"))
        For Each wav In Directory.GetFiles(Path.Combine(build, "Sounds"))
            File.Copy(wav, Path.Combine(Folder, "Sounds", Path.GetFileName(wav)))
        Next
        File.WriteAllLines(Path.Combine(Folder, "DigitSpanMessages.XML"),
            If(catalog, {}).Select(Function(m) "<MSG>" & m & "</MSG>").Concat(File.ReadAllLines(Path.Combine(build, "DigitSpanMessages.XML"))))
        File.WriteAllLines(Path.Combine(Folder, "DigitSpan.INI"), If(ini, {}).Concat(File.ReadAllLines(Path.Combine(build, "DigitSpan.INI"))))
        Environment.CurrentDirectory = Folder
        DialogTimer.Start()
        ScriptTimer.Start()
        Start()
    End Sub

    ''' <summary>Starts the program's form as the program does, with its files in this folder.</summary>
    Public Sub Start()
        Form = New DigitSpan()
        AddHandler Form.FormClosing, AddressOf KeepOpen
        SetField("spvCurPath", Folder)
        SetField("spvCurFullINIFileName", Folder & "\DigitSpan.INI")
        SetField("spvCurFullMessageFile", Folder & "\DigitSpanMessages.XML")
        Form.Show()
        Pump(100)
    End Sub

    Public Function Ctl(Of T As Control)(name As String) As T
        Return CType(Form.Controls.Find(name, True).Single(), T)
    End Function

    Public Sub Click(name As String)
        Ctl(Of Button)(name).PerformClick()
        Pump(50)
    End Sub

    ''' <summary>Selects a tab the way a click on its caption does.</summary>
    Public Sub ClickTab(index As Integer)
        Dim tabs = Ctl(Of TabControl)("TabCtlDigitSpanTest")
        tabs.SelectedIndex = index
        GetType(Control).GetMethod("OnClick", Flags).Invoke(tabs, {EventArgs.Empty})
        Pump(50)
    End Sub

    Public Sub Type(name As String, text As String)
        Ctl(Of Control)(name).Text = text
        Pump(20)
    End Sub

    Public Sub PressKey(target As Control, key As Char, Optional pump As Boolean = True)
        GetType(Control).GetMethod("OnKeyPress", Flags).Invoke(target, {New KeyPressEventArgs(key)})
        If pump Then Me.Pump(20)
    End Sub

    Public Function Field(name As String) As Object
        Return GetType(DigitSpan).GetField(name, Flags).GetValue(Form)
    End Function

    Public Sub SetField(name As String, value As Object)
        GetType(DigitSpan).GetField(name, Flags).SetValue(Form, value)
    End Sub

    Public Function Invoke(name As String, ParamArray args As Object()) As Object
        Return GetType(DigitSpan).GetMethod(name, Flags).Invoke(Form, args)
    End Function

    Public Sub Pump(milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Now < until
    End Sub

    Public Sub LogIn(Optional user As String = "admin", Optional password As String = "admin")
        ClickTab(1)
        Type("txtB01Username", user)
        Type("txtB02Password", password)
        Click("btnB03ClickToLogin")
    End Sub

    ''' <summary>New record, filled with the given subject, and saved.</summary>
    Public Function SaveRecord(subject As String, age As String) As String
        Click("btnC01CreateNewRecord")
        Type("txtDBF01", subject)
        Type("txtDBF02", "1")
        Type("txtDBF04", age)
        Ctl(Of ComboBox)("cboDBF05").Text = "Female"
        Click("btnC03SaveCurrentRecord")
        Return Path.Combine(Folder, "Data", "DS_" & subject & "1.DST")
    End Function

    Private Sub DialogTimer_Tick(sender As Object, e As EventArgs) Handles DialogTimer.Tick
        Dim open(Application.OpenForms.Count - 1) As Form
        CType(Application.OpenForms, ICollection).CopyTo(open, 0)
        For Each box In open
            Select Case box.GetType().Name
                Case "MessageBoxForm"
                    If box.DialogResult <> DialogResult.None Then Continue For
                    Dim t = box.GetType()
                    Boxes.Add(box.Text & "|" & CStr(t.GetField("msgbox_text", Flags).GetValue(box)))
                    If Answers.Count > 0 Then
                        box.DialogResult = Answers.Dequeue()
                    Else
                        CType(t.GetField("buttons", Flags).GetValue(box), Button())(0).PerformClick()
                    End If
                Case "DialogForm"
                    ' The click runs after this tick, so that this timer can answer a box the dialog opens.
                    Dim dialog = box.GetType().GetField("owner", Flags).GetValue(box)
                    Dim fileName = CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dialog), ComboBox)
                    If FileToPick Is Nothing Then CType(GetType(FileDialog).GetField("cancelButton", Flags).GetValue(dialog), Button).PerformClick() : Continue For
                    If fileName.Text = FileToPick Then Continue For
                    fileName.Text = FileToPick
                    box.BeginInvoke(New MethodInvoker(AddressOf CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dialog), Button).PerformClick))
            End Select
        Next
    End Sub

    Private Sub KeepOpen(sender As Object, e As FormClosingEventArgs)
        If Not e.Cancel Then Closings += 1
        e.Cancel = True
    End Sub

    Private Sub ScriptTimer_Tick(sender As Object, e As EventArgs) Handles ScriptTimer.Tick
        If Script IsNot Nothing Then Script()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DialogTimer.Dispose()
        ScriptTimer.Dispose()
        Form.Dispose()
        Environment.CurrentDirectory = OldDirectory
        Directory.Delete(Folder, True)
    End Sub
End Class
