' What the tests share: frmMain as the program's own start creates it, shown on a thread of its own
' with a Windows Forms message context; a folder standing in for the Pacemaker; message box answers.
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

Friend Class Start
    Inherits Global.PMUpdater.My.MyApplication

    Friend Function CreateMainForm() As frmMain
        OnCreateMainForm()
        Return MainForm
    End Function
End Class

Friend Module Helpers
    Friend Const PAGE_ABOUT As Integer = 0
    Friend Const PAGE_DETECT As Integer = 1
    Friend Const PAGE_FIRMWARE As Integer = 2
    Friend Const PAGE_DOWNLOAD As Integer = 3
    Friend Const PAGE_FINISH As Integer = 4
    Friend ReadOnly ServerFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/UpdateServer/www/downloads/PMUpdater"))

    ' Runs Body on frmMain once it is shown and its firmware list fetched, on a thread of its own with
    ' a Windows Forms message context. One frmMain a process, as in the program: under Mono a second
    ' frmMain fails in its ListView's layout once the first one's list was cleared.
    Sub WithForm(Body As Action(Of frmMain))
        Dim Failure As Exception = Nothing
        Dim UI As New Thread(Sub()
                                 SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                 Dim Form As frmMain = New Start().CreateMainForm()
                                 Try
                                     Form.Show()
                                     WaitForList(Form)
                                     Body(Form)
                                 Catch ex As Exception
                                     Failure = ex
                                 Finally
                                     Form.Dispose()
                                 End Try
                             End Sub)
        UI.SetApartmentState(ApartmentState.STA)
        UI.Start()
        UI.Join()
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ' Pumps messages until Condition holds, 20 seconds at most
    Function WaitFor(Condition As Func(Of Boolean)) As Boolean
        Dim Deadline As Date = Now.AddSeconds(20)
        Do Until Condition() OrElse Now > Deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return Condition()
    End Function

    Sub WaitForList(Form As frmMain)
        Assert.True(WaitFor(Function() Not Form.DownloadFirmwareInfo.IsBusy))
    End Sub

    Function GroupNames(Form As frmMain) As String()
        Return Form.FirmwareListView.Groups.Cast(Of ListViewGroup).Select(Function(Group) Group.Name).ToArray()
    End Function

    ' A folder stands in for the Pacemaker's drive root; with FWVersion it holds .Pacemaker/system.xml
    Function ConnectPacemaker(Form As frmMain, Optional FWVersion As String = Nothing) As String
        Dim Root As String = NewFolder() & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Root & ".Pacemaker")
        If FWVersion IsNot Nothing Then
            File.WriteAllText(Root & ".Pacemaker/system.xml", "<PACE><PRODUCTINFORMATION SERIALNUMBER=""PM-0042"" SWVERSION=""1.5"" FWVERSION=""" & FWVersion & """ BOOTLOADERVERSION=""3""/></PACE>")
        End If
        Form.PacemakerPresent = False
        GetType(frmMain).GetField("PacemakerDrive", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Form, Root)
        Form.PacemakerPresent = True
        Return Root
    End Function

    ' From the About page, with a Pacemaker of firmware FWVersion, to the Firmware page
    Function ToFirmwarePage(Form As frmMain, FWVersion As String) As String
        Dim Root As String = ConnectPacemaker(Form, FWVersion)
        Form.btnNext.PerformClick()
        Form.btnNext.PerformClick()
        Assert.Equal(PAGE_FIRMWARE, Form.MyTabControl.SelectedIndex)
        Return Root
    End Function

    ' Picks FilePath in the Browse dialog (its FileOk event); returns the messages that follow
    Function ChooseFile(Form As frmMain, FilePath As String) As List(Of String)
        Form.OpenFileDialog1.FileName = FilePath
        Dim Args As Object() = {New ComponentModel.CancelEventArgs()}
        Return Answering(DialogResult.OK, Sub() GetType(FileDialog).GetMethod("OnFileOk", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.OpenFileDialog1, Args))
    End Function

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ' A firmware file in a folder of its own
    Function FirmwareFile(Name As String, Content As Byte()) As String
        Dim FilePath As String = Path.Combine(NewFolder(), Name)
        File.WriteAllBytes(FilePath, Content)
        Return FilePath
    End Function

    ' Delivers a WM_DEVICECHANGE message with the given DBT code to the form
    Sub DeviceChange(Form As frmMain, Code As frmMain.WM_DEVICECHANGE_WPPARAMS)
        Dim Args As Object() = {Message.Create(Form.Handle, 537, New IntPtr(Code), IntPtr.Zero)}
        GetType(frmMain).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Args)
    End Sub

    ' Runs Action, answering each message box it shows with Answer; returns their texts
    Function Answering(Answer As DialogResult, Action As Action) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Answered As New HashSet(Of Form)
        Dim Timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Timer.Tick, Sub()
                                   For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Box.GetType().Name = "MessageBoxForm" AndAlso Answered.Add(Box) Then
                                           Texts.Add(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                                           Box.DialogResult = Answer
                                       End If
                                   Next
                               End Sub
        Timer.Start()
        Try
            Action()
        Finally
            Timer.Dispose()
        End Try
        Return Texts
    End Function
End Module
