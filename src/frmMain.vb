Imports System.Threading
Imports System.IO
Imports System.ComponentModel
Imports System.Xml
Imports System.Net

''' <summary>
''' Wizard form that walks through the About, Detect, Firmware, Download and Finish tab pages. It
''' finds the device as a removable drive with a matching volume label and reads its firmware
''' version from system.xml. It fetches the firmware list in the background and hides entries below
''' the device's version. The chosen file is copied into the drive's .Pacemaker folder and the drive
''' is ejected. The device's next arrival is then taken as the sign that the update finished.
''' </summary>
Public Class frmMain
    ' The DBT constants are not enumerated in any .NET class
    ' We can create our own enum to hold these codes, 
    ' which only exist in the WParam of the WM_DEVICECHANGE message

    Enum WM_DEVICECHANGE_WPPARAMS As Integer
        DBT_CONFIGCHANGECANCELED = 25
        DBT_CONFIGCHANGED = 24
        DBT_CUSTOMEVENT = 32774
        ''' <summary>
        ''' Only this value and DBT_DEVICEREMOVECOMPLETE are acted on in WndProc; both trigger a
        ''' drive rescan, and arrival can also complete a pending update.
        ''' </summary>
        DBT_DEVICEARRIVAL = 32768
        DBT_DEVICEQUERYREMOVE = 32769
        DBT_DEVICEQUERYREMOVEFAILED = 32770
        DBT_DEVICEREMOVECOMPLETE = 32772
        DBT_DEVICEREMOVEPENDING = 32771
        DBT_DEVICETYPESPECIFIC = 32773
        DBT_DEVNODES_CHANGED = 7
        DBT_QUERYCHANGECONFIG = 23
        DBT_USERDEFINED = 65535
    End Enum


    ''' <summary>
    ''' Filled from the attributes of the PRODUCTINFORMATION element in the device's system.xml; an
    ''' empty string means unknown, and FWVersion is parsed as an integer wherever versions are
    ''' compared.
    ''' </summary>
    Private Structure PacemakerInfo
        Public Bootloader As String
        Public FWVersion As String
        Public SWVersion As String
        Public SerialNo As String

    End Structure

    ''' <summary>
    ''' One &lt;firmware&gt; entry from the downloaded list; Name is expected as text, a space, then
    ''' a version number, and Downloadlink ends up in the list item's Tag.
    ''' </summary>
    Private Structure FirmwareDownload
        Public Name As String
        Public Description As String
        Public Type As String
        Public DateAdded As Date
        Public Downloadlink As String
    End Structure

    ''' <summary>
    ''' Set from the Shift key on the Next button; while True, DisallowFirmwareDowngrades returns at
    ''' once, so lower-version groups stay listed.
    ''' </summary>
    Private IgnoreVersionCheck As Boolean = False

    ''' <summary>
    ''' Root as returned by DriveInfo.Name, e.g. "E:\", so appending ".Pacemaker\system.xml" gives
    ''' "E:\.Pacemaker\system.xml"; empty when no matching drive was found.
    ''' </summary>
    Private PacemakerDrive As String = ""
    ''' <summary>
    ''' Index of the next AvailableFirmware entry that AddtoListView reads; it is advanced only by
    ''' the loop in DownloadFirmwareInfo_DoWork.
    ''' </summary>
    Private CurrentFirmwareNo As Integer = 0
    ''' <summary>
    ''' Appended to by ParseFirmware on the background worker thread.
    ''' </summary>
    Private AvailableFirmware As New List(Of FirmwareDownload)
    ''' <summary>
    ''' Parameterless delegate used with Invoke to rerun a method on the UI thread.
    ''' </summary>
    Private Delegate Sub DoStuffDelegate()
    ''' <summary>
    ''' Compared against the upper-cased volume label, so a label in any letter case matches.
    ''' </summary>
    Private ReadOnly DeviceVolumeLabel As String = "PACEMAKER"
    Private ReadOnly DownloadFirmwareXML As String = "http://updates.example/downloads/PMUpdater/firmware.xml"

    ''' <summary>
    ''' Set once an eject has succeeded; while set, the next device arrival that finds the drive is
    ''' treated as the device having rebooted with the new firmware.
    ''' </summary>
    Private AreWeWaitingForUpdateToFinish As Boolean = False
    ''' <summary>
    ''' Path that FileCopyWorker reads from; set by Next, FileOk or a finished download before the
    ''' copy starts.
    ''' </summary>
    Private FirmwareSource As String = ""
    ''' <summary>
    ''' Built by ApplyUpgrade before FileCopyWorker starts; the copy worker and its completion
    ''' handler both rely on it.
    ''' </summary>
    Private FirmwareDestination As String = ""

    Private ThisPacemakerInfo As PacemakerInfo
    ''' <summary>
    ''' Tab indexes for MyTabControl; they must match the order of its tab pages.
    ''' </summary>
    Private ReadOnly PAGE_ABOUT As Integer = 0
    Private ReadOnly PAGE_DETECT As Integer = 1
    Private ReadOnly PAGE_FIRMWARE As Integer = 2
    Private ReadOnly PAGE_DOWNLOAD As Integer = 3
    Private ReadOnly PAGE_FINISH As Integer = 4

    ''' <summary>
    ''' ShowPacemakerState is called directly because the PacemakerPresent setter reacts only to a
    ''' change, and the field already starts as False.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MyTabControl.HideTabs = True

        ' Start off by getting the available firmware versions
        If Not DownloadFirmwareInfo.IsBusy Then
            ' RunWorkerAsync throws if the worker is already running, hence the IsBusy check here
            ' and at every other start.
            DownloadFirmwareInfo.RunWorkerAsync()
        End If

        ' And display the "not present" text
        ShowPacemakerState(False)

        ' And try to find the Pacemaker as well..

        PacemakerPresent = FindPacemakerDrive()
    End Sub

    Private Sub ShowPacemakerState(IsConnected As Boolean)
        If IsConnected Then
            txtPacemakerState.Text = "Your Pacemaker is connected"
        Else
            txtPacemakerState.Text = "Your Pacemaker is not detected." & System.Environment.NewLine & "Please connect it to your computer and then turn it on."
        End If
    End Sub

    ''' <summary>
    ''' Moves forward one page. PAGE_DOWNLOAD has no branch, because it is entered only from
    ''' btnDownloadandInstall and left only by DownloadComplete.
    ''' </summary>
    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        Dim CurrentPage As Integer = MyTabControl.SelectedIndex
        If CurrentPage = PAGE_ABOUT Then
            MyTabControl.SelectedIndex = PAGE_DETECT
            btnBack.Visible = True

            ' From here on, the PacemakerPresent setter keeps Next in step with plug and unplug
            ' while this page is shown.
            btnNext.Enabled = PacemakerPresent
        ElseIf CurrentPage = PAGE_DETECT Then
            MyTabControl.SelectedIndex = PAGE_FIRMWARE
            ' Filters the list again against the firmware version of the device now connected,
            ' which may differ from the one seen when the list loaded.
            DisallowFirmwareDowngrades()
            ' The user leaves this page by choosing a file, since FileOk calls this handler
            ' directly, or by downloading; neither path needs the button enabled.
            btnNext.Enabled = False
        ElseIf CurrentPage = PAGE_FIRMWARE Then
            ' Also guards the path typed by hand, which FileOk never validated.
            If edFirmwareFile.Text = "" Then
                MsgBox("You have not specified the firmware file location!", MsgBoxStyle.Exclamation, "Pacemaker Firmware File Required")
                Exit Sub
            ElseIf Not File.Exists(edFirmwareFile.Text) Then
                MsgBox("The firmware file you have specified does not exist!", MsgBoxStyle.Exclamation, "Pacemaker Firmware File Required")
                Exit Sub
            End If
            FirmwareSource = edFirmwareFile.Text
            MyTabControl.SelectedIndex = PAGE_FINISH
            btnNext.Visible = True
            btnNext.Enabled = True
            ' On the Finish page the same button becomes Update, and the next click reaches
            ' ApplyUpgrade.
            btnNext.Text = "&Update"
        ElseIf CurrentPage = PAGE_FINISH Then
            ApplyUpgrade()

        End If
    End Sub

    ''' <summary>
    ''' Steps back one page; there is nothing behind About, so Back is hidden there.
    ''' </summary>
    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        Dim CurrentPage As Integer = MyTabControl.SelectedIndex
        If CurrentPage = PAGE_DETECT Then
            MyTabControl.SelectedIndex = PAGE_ABOUT
            btnBack.Visible = False
            btnNext.Enabled = True
        ElseIf CurrentPage = PAGE_FIRMWARE Then
            MyTabControl.SelectedIndex = PAGE_DETECT
            btnNext.Enabled = PacemakerPresent
        ElseIf CurrentPage = PAGE_FINISH Then
            MyTabControl.SelectedIndex = PAGE_FIRMWARE
            DisallowFirmwareDowngrades()
            ' Restores the caption that the Firmware branch of btnNext_Click changed to &Update.
            btnNext.Text = "&Next"
        End If

    End Sub

    ''' <summary>
    ''' Window message id for WM_DEVICECHANGE, matched against Message.Msg in WndProc.
    ''' </summary>
    Private WM_DEVICECHANGE As Int32 = 537

    ''' <summary>
    ''' Every message, handled or not, is passed on to the base WndProc at the end, so normal form
    ''' processing continues.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Listen for operating system messages
        If (m.Msg = WM_DEVICECHANGE) Then
            Select Case m.WParam
                Case WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEARRIVAL
                    ' Rescans on the arrival of any device, not only this one; the setter ignores
                    ' repeats, so unrelated arrivals change nothing once the device is known.
                    PacemakerPresent = FindPacemakerDrive()
                    If (AreWeWaitingForUpdateToFinish) And (PacemakerPresent) Then
                        AreWeWaitingForUpdateToFinish = False
                        InstallProgressBar.Style = ProgressBarStyle.Blocks
                        InstallProgressBar.Value = 100
                        ' The device has come back after applying the firmware, so it is ejected
                        ' again before the form closes.
                        EjectPacemakerFromComputer()
                        MsgBox("Firmware update complete. You may now safely unplug your Pacemaker." & System.Environment.NewLine & "Lets Mix!", MsgBoxStyle.Information, "Firmware Updated")
                        Me.Close()
                    End If

                ' If the device was the one removed, the rescan sets PacemakerPresent to False,
                ' which clears the shown info and disables Next on the Detect page.
                Case WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEREMOVECOMPLETE
                    PacemakerPresent = FindPacemakerDrive()
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Returns on the first removable drive that is ready and labelled DeviceVolumeLabel, and sets
    ''' PacemakerDrive as a side effect; when nothing matches it clears PacemakerDrive and returns
    ''' False.
    ''' </summary>
    Private Function FindPacemakerDrive() As Boolean
        Dim IteratingDrives As IO.DriveInfo
        For Each IteratingDrives In IO.DriveInfo.GetDrives()
            If IteratingDrives.DriveType = IO.DriveType.Removable Then
                ' A drive that is not ready cannot report its volume label, so readiness is tested
                ' first.
                If IteratingDrives.IsReady Then
                    If IteratingDrives.VolumeLabel.ToUpper() = DeviceVolumeLabel Then
                        PacemakerDrive = IteratingDrives.Name
                        Return True
                    End If
                End If
            End If
        Next
        PacemakerDrive = ""
        Return False
    End Function

    ''' <summary>
    ''' Seeds the dialog with the current path; the result is handled only in FileOk, so Cancel
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click
        OpenFileDialog1.FileName = edFirmwareFile.Text
        OpenFileDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' On a valid choice it advances by calling btnNext_Click directly, bypassing the disabled Next
    ''' button; otherwise it empties the path so Next's empty check blocks progress.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

        edFirmwareFile.Text = OpenFileDialog1.FileName
        FirmwareSource = edFirmwareFile.Text
        If VerifyFirmwareVersion(FirmwareSource, ThisPacemakerInfo.FWVersion) Then
            btnNext_Click(sender, e)
        Else
            edFirmwareFile.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Accepts only names of the form DFW_&lt;n&gt;.pfw, in any letter case, where n is not below
    ''' the device version. Example with device "12": "dfw_12.PFW" gives dot index 6, and
    ''' Substring(4, 2) is "12", so it passes; "DFW_11.pfw" shows the downgrade message;
    ''' "DFW_ab.pfw" fails to parse, the exception is swallowed, and it falls through to the
    ''' invalid-file message.
    ''' </summary>
    Private Function VerifyFirmwareVersion(ByRef FirmwareFilename As String, ByVal CurrentVersion As String)
        Dim FoundDot As Integer
        Dim FirmwareBase As String
        Dim PacemakerFirmwareVersion As Integer = 0
        Dim CandiateFirmwareVer As Integer = 0

        Dim AllowMarginalUpgrade As Boolean = False ' Allow upgrading with the same firmware version (for testing!)

        ' Get the current firmware version on the Pacemaker
        Try

            ' An empty or non-numeric version, as when no device info was read, returns False with
            ' no message.
            PacemakerFirmwareVersion = Integer.Parse(CurrentVersion)
        Catch ex As Exception
            Return False
        End Try

        FirmwareBase = Path.GetFileName(FirmwareFilename)
        ' Check the filename matches DFW_xx.pfw 
        ' ... The DFW_xx is used to prevent the download from updating to an invalid firmware
        ' ... (Which could happen if a song in the Song Database is renamed by the user)
        If FirmwareBase.Length >= 4 AndAlso FirmwareBase.Substring(0, 4).ToUpper() = "DFW_" Then
            FoundDot = FirmwareBase.ToUpper.IndexOf(".PFW")
            If (FoundDot <> -1) Then
                ' Keeps only the text between the "DFW_" prefix and the dot.
                FirmwareBase = FirmwareBase.Substring(4, FoundDot - 4)
                Try
                    CandiateFirmwareVer = Integer.Parse(FirmwareBase)

                    ' CandiateFirmwareVer should equal PacemakerFirmwareVersion if the user is just unable to play their files.. so is allowed
                    If CandiateFirmwareVer >= PacemakerFirmwareVersion Then Return True
                    MsgBox("Due to changes in the database structure a firmware downgrade is not possible using this application!", MsgBoxStyle.Exclamation, "Pacemaker Firmware File Required")
                    Return False
                Catch ex As Exception

                End Try

            End If
        End If
        ' AllowMarginalUpgrade is never set to True here, so every name reaching this point shows
        ' the message and is rejected.
        If Not AllowMarginalUpgrade Then
            MsgBox(String.Format("The file {0} does not look to be a valid firmware file!", Path.GetFileName(FirmwareFilename)), MsgBoxStyle.Exclamation, "Pacemaker Firmware File Required")
        End If
        Return AllowMarginalUpgrade
    End Function

    ''' <summary>
    ''' Hides navigation, then either reuses a firmware file already on the drive and ejects at
    ''' once, or starts FileCopyWorker, whose completion handler performs the eject.
    ''' </summary>
    Private Sub ApplyUpgrade()

        btnNext.Visible = False
        btnBack.Visible = False

        ' Keeps the source file name, e.g. "E:\.Pacemaker\DFW_12.pfw"; a downloaded file always
        ' arrives as firmware.pfw.
        FirmwareDestination = PacemakerDrive & ".Pacemaker\" & Path.GetFileName(edFirmwareFile.Text)

        If File.Exists(FirmwareDestination) Then
            Select Case MsgBox("The firmware file is already on your Pacemaker, do you want to overwrite it?", MsgBoxStyle.YesNo, "Pacemaker Firmware Update")
                Case MsgBoxResult.No
                    ' No means the copy already on the device is kept, so the copy step is shown
                    ' as complete and the eject starts directly.
                    txtUpdateInfo.Text = "Installing firmware, please do not disconnect your Pacemaker..."

                    CopyProgressBar.Visible = True
                    CopyProgressLabel.Visible = True
                    CopyProgressBar.Value = 100

                    InstallProgressBar.Visible = True
                    InstallProgressLabel.Visible = True
                    InstallProgressBar.Style = ProgressBarStyle.Marquee

                    EjectPacemakerFromComputer()
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' Yes removes the old file, and control then falls through to the normal copy
                    ' below.
                    My.Computer.FileSystem.DeleteFile(FirmwareDestination)
            End Select
        End If


        txtUpdateInfo.Text = "Copying firmware, please do not disconnect your Pacemaker..."
        ' Skips the copy if a previous one is still running.
        If Not FileCopyWorker.IsBusy Then
            CopyProgressBar.Visible = True
            CopyProgressLabel.Visible = True
            InstallProgressBar.Visible = True
            InstallProgressLabel.Visible = True
            InstallProgressBar.Value = 0
            InstallProgressBar.Style = ProgressBarStyle.Blocks

            FileCopyWorker.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Runs the eject helper executable from the application folder with the drive letter, then
    ''' checks whether the drive has gone. On success it waits for the device's return through
    ''' WndProc; if the drive is still present or the helper cannot start, it falls back to
    ''' LaunchSafeRemovalDialog.
    ''' </summary>
    Private Sub EjectPacemakerFromComputer()

        Dim Process As New Process()
        Dim startInfo As New ProcessStartInfo()

        startInfo.FileName = My.Application.Info.DirectoryPath & "\" & "EjectMediaByLetter.exe"
        ' Passes only the drive letter, e.g. "E" from "E:\".
        startInfo.Arguments = PacemakerDrive.Chars(0)

        ' Hide the window, we are going to have to "wait" for it to disappear a.k.a a hack
        ' the scope of which is yet unknown as processes that sh!te themselves don't seem to 
        ' terminate but Microsoft have not seen fit to document..
        startInfo.WindowStyle = ProcessWindowStyle.Hidden
        Try
            Process.StartInfo = startInfo
            Process.Start()

            ' Wait for the process to finish
            Process.WaitForExit()

            Thread.Sleep(500)

            ' Check the drive is no longer found, as the process WaitForExit can return without the eject succeeding
            If Not FindPacemakerDrive() Then
                ' Marquee shows indefinite progress while the device applies the firmware.
                AreWeWaitingForUpdateToFinish = True
                InstallProgressBar.Style = ProgressBarStyle.Marquee

            Else
                LaunchSafeRemovalDialog()
            End If
        Catch ex As Exception
            LaunchSafeRemovalDialog()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the manual instructions, opens the Windows safe-removal dialog through rundll32, and
    ''' closes the form.
    ''' </summary>
    Private Sub LaunchSafeRemovalDialog()
        MsgBox("We couldn't automatically complete the firmware update. To update your Pacemaker you should 'eject' it from your PC then wait while it reboots and applies the firmware update.", MsgBoxStyle.Exclamation, "Pacemaker Firmware Update")

        ' Open the Safe Removal Windows Dialog - at least this will eject then terminate
        Shell("RunDll32.exe shell32.dll,Control_RunDLL hotplug.dll")

        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It deletes the cached list, downloads a fresh copy and parses
    ''' each &lt;firmware&gt; element into AvailableFirmware. It then rebuilds the list view through
    ''' Invoke-marshalled helpers; RunWorkerCompleted filters the result afterwards.
    ''' </summary>
    Private Sub DownloadFirmwareInfo_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles DownloadFirmwareInfo.DoWork
        ' Cache path in the per-user application data folder, shared with the downloaded
        ' firmware.pfw.
        Dim TempFile As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\firmware.xml"
        If My.Computer.FileSystem.FileExists(TempFile) Then
            Try
                ' Deleting first means a failed download leaves no file, so an old list is never
                ' parsed again.
                My.Computer.FileSystem.DeleteFile(TempFile)
            Catch ex As Exception

            End Try
        End If
        If Not (My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\")) Then
            My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\")
        End If
        Try
            ' Network failures are swallowed; the FileExists test below then finds no file and no
            ' entries are added.
            My.Computer.Network.DownloadFile(DownloadFirmwareXML, TempFile)
        Catch ex As Exception

        End Try

        If My.Computer.FileSystem.FileExists(TempFile) Then
            ' Got a file back from the website, now we just need to parse it...
            Using reader As XmlReader = XmlReader.Create(TempFile)

                ' Parse the file and display each of the nodes.
                Do While reader.Read()
                    ' Only <firmware> start elements trigger ParseFirmware, which reads forward to
                    ' that entry's children.
                    If reader.NodeType = XmlNodeType.Element And reader.Name = "firmware" Then
                        Try
                            ' An entry that fails to parse is skipped instead of ending the whole
                            ' scan.
                            ParseFirmware(reader)
                        Catch ex As Exception

                        End Try

                    End If

                Loop
            End Using

        End If

        ' Add to the list view
        ClearListView()
        ' AddtoListView reads the shared CurrentFirmwareNo, so the index is advanced only after
        ' each call returns; Invoke waits for the UI thread, which keeps the two in order.
        Do Until (CurrentFirmwareNo = AvailableFirmware.Count)
            AddtoListView()
            CurrentFirmwareNo = CurrentFirmwareNo + 1
        Loop
    End Sub

    ''' <summary>
    ''' ReadToFollowing only moves forward, so the children must appear in the order name,
    ''' description, type, date, downloadlink. Alpha and beta entries are dropped unless
    ''' ChkBetaFirmware is checked. FirmwareDownload is a structure, so Add stores a copy.
    ''' </summary>
    Public Sub ParseFirmware(MyReader As XmlReader)
        ' Nothing for a structure gives default field values, including the default Date.
        Dim CurrentFirmware As FirmwareDownload = Nothing
        MyReader.ReadToFollowing("name")
        CurrentFirmware.Name = MyReader.ReadString()

        MyReader.ReadToFollowing("description")
        CurrentFirmware.Description = MyReader.ReadString()

        MyReader.ReadToFollowing("type")
        CurrentFirmware.Type = MyReader.ReadString

        ' The type match ignores case, so "Beta" and "ALPHA" are both filtered.
        If ((CurrentFirmware.Type.ToUpper() = "BETA") Or (CurrentFirmware.Type.ToUpper() = "ALPHA")) And Not ChkBetaFirmware.Checked Then
            Exit Sub
        End If

        MyReader.ReadToFollowing("date")
        Dim MyDate As String = MyReader.ReadString
        ' An unparseable date leaves DateAdded at its default value.
        If IsDate(MyDate) Then
            CurrentFirmware.DateAdded = MyDate
        End If

        MyReader.ReadToFollowing("downloadlink")
        CurrentFirmware.Downloadlink = MyReader.ReadString()

        AvailableFirmware.Add(CurrentFirmware)

    End Sub
    ''' <summary>
    ''' Runs itself again through Invoke when called from the worker thread, since controls may only
    ''' be touched on the UI thread.
    ''' </summary>
    Private Sub ClearListView()
        If InvokeRequired Then
            Invoke(New DoStuffDelegate(AddressOf ClearListView))
        Else
            FirmwareListView.Items.Clear()
            FirmwareListView.Groups.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Adds a group named and headed by the entry's Name, plus one item with the description, type
    ''' and date. The group header is later shown on the download page, and the group name is parsed
    ''' for its version.
    ''' </summary>
    Private Sub AddtoListView()
        If InvokeRequired Then
            Invoke(New DoStuffDelegate(AddressOf AddtoListView))
        Else

            ' Each entry gets its own group, so the item added below is paired with the last group
            ' in the collection.
            FirmwareListView.Groups.Add(AvailableFirmware(CurrentFirmwareNo).Name, AvailableFirmware(CurrentFirmwareNo).Name)
            FirmwareListView.Items.Add(AvailableFirmware(CurrentFirmwareNo).Description)
            FirmwareListView.Items(FirmwareListView.Items.Count - 1).SubItems.Add(AvailableFirmware(CurrentFirmwareNo).Type)
            FirmwareListView.Items(FirmwareListView.Items.Count - 1).SubItems.Add(AvailableFirmware(CurrentFirmwareNo).DateAdded)

            ' Store the Download link..
            FirmwareListView.Items(FirmwareListView.Items.Count - 1).Tag = AvailableFirmware(CurrentFirmwareNo).Downloadlink

            ' Set the group for the most recently added item
            FirmwareListView.Items(FirmwareListView.Items.Count - 1).Group = FirmwareListView.Groups(FirmwareListView.Groups.Count - 1)

        End If
    End Sub

    ''' <summary>
    ''' Enables download for any real entry; it never disables the button, which stays off for the
    ''' placeholder group.
    ''' </summary>
    Private Sub FirmwareListView_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles FirmwareListView.SelectedIndexChanged
        If FirmwareListView.SelectedItems IsNot Nothing Then
            If FirmwareListView.SelectedItems.Count > 0 Then
                ' Element is selected until (and if) the firmware to download is hidden..

                If Not FirmwareListView.SelectedItems(0).Group.Name = "No Firmware Updates Available" Then
                    btnDownloadandInstall.Enabled = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes every group whose version is below the device's, along with its items. Example with
    ''' device 12: "Firmware 11" is removed and "Firmware 12" is kept. Names without a number count
    ''' as 0. Both loops run backwards so RemoveAt never shifts unvisited indexes. Nothing is
    ''' filtered when checks are ignored or the device version does not parse.
    ''' </summary>
    Private Sub DisallowFirmwareDowngrades()
        If IgnoreVersionCheck Then Exit Sub

        Dim FirmwareGroupIterator As Integer
        Dim FirmwareItemIterator As Integer
        Dim CurrentversionNo As Integer

        Try
            CurrentversionNo = Integer.Parse(ThisPacemakerInfo.FWVersion)
        Catch ex As Exception
            Exit Sub
        End Try

        ' Remove any groups less than the current firmware version
        For FirmwareGroupIterator = FirmwareListView.Groups.Count - 1 To 0 Step -1
            If CurrentversionNo > FirmwareNametoVersion(FirmwareListView.Groups(FirmwareGroupIterator).Name) Then
                ' Marked for deletion
                ' First remove all items associated with it..
                For FirmwareItemIterator = FirmwareListView.Items.Count - 1 To 0 Step -1
                    ' Compares object references, so only items attached to this exact group are
                    ' removed.
                    If FirmwareListView.Items(FirmwareItemIterator).Group Is FirmwareListView.Groups(FirmwareGroupIterator) Then
                        ' We have to remove the item
                        FirmwareListView.Items.RemoveAt(FirmwareItemIterator)
                    End If
                Next

                ' And then remove the group
                FirmwareListView.Groups.RemoveAt(FirmwareGroupIterator)
            End If
        Next

        ' If there is nothing selected, disable the download button
        btnDownloadandInstall.Enabled = FirmwareListView.Items.Count > 0
        ' And if there is no firmware to update to add a message to say so
        If FirmwareListView.Items.Count = 0 Then
            ' This name must match the string tested in FirmwareListView_SelectedIndexChanged,
            ' which keeps download disabled for the placeholder.
            FirmwareListView.Groups.Add("No Firmware Updates Available", "No Firmware Updates Available")
            FirmwareListView.Items.Add("No firmware updates are available for your device.")
            FirmwareListView.Items(0).Group = FirmwareListView.Groups(0)
        End If

    End Sub

    ''' <summary>
    ''' Parses the text after the first space: "Firmware 12" has the space at 8, so "12" gives 12;
    ''' "Firmware v12" and names without a space give 0.
    ''' </summary>
    Private Function FirmwareNametoVersion(ByRef FirmwareName As String)
        Dim pos As Integer = FirmwareName.IndexOf(" ")
        If pos = -1 Then
            ' Firmware name contains no space - invalid!
            Return 0
        End If

        Dim FirmwareVersion As String = FirmwareName.Substring(pos + 1, FirmwareName.Length - pos - 1)
        Try
            Return Integer.Parse(FirmwareVersion)
        Catch ex As Exception
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Raised on the UI thread after the list is rebuilt, so the freshly added groups are filtered
    ''' against the current device.
    ''' </summary>
    Private Sub DownloadFirmwareInfo_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles DownloadFirmwareInfo.RunWorkerCompleted
        DisallowFirmwareDowngrades()
    End Sub

    ''' <summary>
    ''' Written by the WebClient progress callback and read by UpdateProgress.
    ''' </summary>
    Dim DownloadPercentage As Integer = 0

    ''' <summary>
    ''' Downloads the selected entry's URL, from its Tag, into firmware.pfw in the application data
    ''' folder, and shows its group header. Progress and completion then arrive through the handlers
    ''' attached below.
    ''' </summary>
    Private Sub btnDownloadandInstall_Click(sender As System.Object, e As System.EventArgs) Handles btnDownloadandInstall.Click
        If FirmwareListView.SelectedItems IsNot Nothing Then
            If FirmwareListView.SelectedItems.Count > 0 Then
                lblDownloadingFirmware.Text = FirmwareListView.SelectedItems(0).Group.Header
                MyTabControl.SelectedIndex = PAGE_DOWNLOAD

                Const FirmwareDestinationFileName As String = "firmware.pfw"
                Dim DownloadTo As String
                Dim webClient As New WebClient()

                DownloadTo = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\" & FirmwareDestinationFileName
                ' Ensure any previous copies of the firmware file are deleted
                If My.Computer.FileSystem.FileExists(DownloadTo) Then
                    Try
                        My.Computer.FileSystem.DeleteFile(DownloadTo)
                    Catch ex As Exception

                    End Try
                End If

                ' Attach the downloadprogress changed event
                AddHandler webClient.DownloadProgressChanged, AddressOf DownloadProgressChanged
                AddHandler webClient.DownloadFileCompleted, AddressOf DownloadComplete
                ' The Tag must hold an absolute URL for the Uri constructor to accept it.
                webClient.DownloadFileAsync(New Uri(FirmwareListView.SelectedItems(0).Tag), DownloadTo)
            End If
        End If
    End Sub
    Private Sub DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        DownloadPercentage = e.ProgressPercentage
        UpdateProgress()
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread when the progress callback arrives on another thread.
    ''' </summary>
    Private Sub UpdateProgress()
        If InvokeRequired Then
            Invoke(New DoStuffDelegate(AddressOf UpdateProgress))
        Else
            downloadProgressBar.Value = DownloadPercentage
        End If
    End Sub

    ''' <summary>
    ''' Success requires no error and an existing file; it then sets the source and jumps straight
    ''' to Finish, so VerifyFirmwareVersion never checks a downloaded file. On failure it returns to
    ''' the firmware page.
    ''' </summary>
    Private Sub DownloadComplete(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ' Set the firmware source file with the "new" info
        If e.Error Is Nothing AndAlso My.Computer.FileSystem.FileExists(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\" & "firmware.pfw") Then
            edFirmwareFile.Text = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\" & "firmware.pfw"
            FirmwareSource = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\" & "firmware.pfw"

            btnNext.Visible = True
            btnNext.Enabled = True
            btnNext.Text = "&Update"


            MyTabControl.SelectedIndex = PAGE_FINISH
        Else
            ' Leave no partial firmware file behind to be offered for the update
            Try
                File.Delete(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\PacemakerFirmwareUpdater\" & "firmware.pfw")
            Catch ex As Exception

            End Try
            MsgBox("Download failed - please check your network connection or try again later.", MsgBoxStyle.Critical, "Unable to download selected firmware")
            MyTabControl.SelectedIndex = PAGE_FIRMWARE
        End If
    End Sub

    ''' <summary>
    ''' Backing field for PacemakerPresent; set only through the property's setter.
    ''' </summary>
    Private mPacemakerPresent As Boolean = False
    ''' <summary>
    ''' The setter acts only when the value changes: it updates the status text, reads or clears the
    ''' device info, and syncs Next while on the Detect page.
    ''' </summary>
    Public Property PacemakerPresent As Boolean
        Get
            Return mPacemakerPresent
        End Get
        Set(value As Boolean)
            If (mPacemakerPresent <> value) Then
                mPacemakerPresent = value
                ShowPacemakerState(mPacemakerPresent)
                If mPacemakerPresent Then
                    ReadPacemakerInfo()
                Else
                    ClearPacemakerInfo()
                End If

                ' But only change the next buton state if we are on the PMD Detect page
                If (MyTabControl.SelectedIndex = PAGE_DETECT) Then
                    btnNext.Visible = True
                    btnNext.Enabled = mPacemakerPresent
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Blanks every field and shows the blanks at once.
    ''' </summary>
    Private Sub ClearPacemakerInfo()
        ThisPacemakerInfo.Bootloader = ""
        ThisPacemakerInfo.FWVersion = ""
        ThisPacemakerInfo.SWVersion = ""
        ThisPacemakerInfo.SerialNo = ""
        DisplayPacemakerInfo()
    End Sub
    ''' <summary>
    ''' Clears first, so nothing from a previous device remains if system.xml is missing. The panel
    ''' stays hidden until product information is found. The first PRODUCTINFORMATION inside PACE
    ''' supplies the values, and a missing attribute yields Nothing.
    ''' </summary>
    Private Sub ReadPacemakerInfo()
        ClearPacemakerInfo()

        pnlPacemakerInfo.Visible = False

        ' The field is set before the setter calls this method, so the check passes on that path.
        If Not PacemakerPresent Then Exit Sub

        ' Find out the firmware version
        Dim TempFile As String = PacemakerDrive & ".Pacemaker\system.xml"
        If Not File.Exists(TempFile) Then
            ' Returning here leaves the blanks already shown by ClearPacemakerInfo.
            Exit Sub
        End If

        ' Got a file back from the Pacemaker, now we just need to parse it...
        Using reader As XmlReader = XmlReader.Create(TempFile)

            ' Parse the file and display each of the nodes.
            Do While reader.Read()
                If reader.NodeType = XmlNodeType.Element And reader.Name = "PACE" Then
                    While reader.Read()
                        If reader.NodeType = XmlNodeType.Element And reader.Name = "PRODUCTINFORMATION" Then
                            Try
                                ThisPacemakerInfo.SerialNo = reader.GetAttribute("SERIALNUMBER")
                                ThisPacemakerInfo.SWVersion = reader.GetAttribute("SWVERSION")
                                ThisPacemakerInfo.FWVersion = reader.GetAttribute("FWVERSION")
                                ThisPacemakerInfo.Bootloader = reader.GetAttribute("BOOTLOADERVERSION")
                                pnlPacemakerInfo.Visible = True

                                ' Leaves only the inner loop; the outer Do keeps reading until the
                                ' end of the document.
                                Exit While
                            Catch ex As Exception

                            End Try
                        End If
                    End While
                End If
            Loop
        End Using

        DisplayPacemakerInfo()

    End Sub
    Private Sub DisplayPacemakerInfo()
        txtBootloader.Text = ThisPacemakerInfo.Bootloader
        txtFirmware.Text = ThisPacemakerInfo.FWVersion
        txtSoftware.Text = ThisPacemakerInfo.SWVersion
        txtSerialNo.Text = ThisPacemakerInfo.SerialNo
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        LaunchSafeRemovalDialog()
        DoCloseAction()
    End Sub

    ''' <summary>
    ''' Opens Explorer at the device root when cbxLaunchExplorer is checked, then closes the form.
    ''' </summary>
    Private Sub DoCloseAction()
        If cbxLaunchExplorer.Checked Then
            Process.Start("explorer.exe", PacemakerDrive)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies in 64 KiB blocks and reports progress after each full block. Example: 262,144 bytes
    ''' gives FileSize 262,143, so the first block reports 65,536 / 262,143 × 100 ≈ 25 and the
    ''' fourth rounds to 100. Errors are caught here, so failure reaches RunWorkerCompleted as a
    ''' missing destination file.
    ''' </summary>
    Private Sub FileCopyWorker_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles FileCopyWorker.DoWork
        Dim MyProgress As Integer = 0

        Dim FileInput As FileStream = Nothing
        Dim FileOutput As FileStream = Nothing
        Try
            Dim BytesRead As Long
            Dim FileSize As Long
            Dim data() As Byte

            FileInput = New FileStream(FirmwareSource, FileMode.Open)
            FileOutput = New FileStream(FirmwareDestination, FileMode.Create)
            ' Divisor for the percentage in the progress step.
            FileSize = FileInput.Length - 1
            ReDim data(65536)


            Do
                BytesRead = FileInput.Read(data, 0, 65536)
                FileOutput.Write(data, 0, BytesRead)
                ' Progress is reported only when the position is a whole multiple of 65,536; a
                ' final partial block is not reported, and the completion handler sets 100.
                If FileOutput.Position Mod 65536 = 0 Then
                    MyProgress = (FileOutput.Position / (FileSize)) * 100
                    FileCopyWorker.ReportProgress(MyProgress)
                End If
                ' A read of 0 bytes marks the end of the source; writing 0 bytes first has no
                ' effect.
                If (BytesRead = 0) Then
                    FileInput.Close()
                    FileOutput.Close()
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            ' Close both files and leave no partial firmware on the Pacemaker
            If FileInput IsNot Nothing Then FileInput.Close()
            If FileOutput IsNot Nothing Then
                FileOutput.Close()
                File.Delete(FirmwareDestination)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread, so the bar can be set directly.
    ''' </summary>
    Private Sub FileCopyWorker_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles FileCopyWorker.ProgressChanged
        CopyProgressBar.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Copy success is judged by the destination file existing, since DoWork deletes it on failure.
    ''' </summary>
    Private Sub FileCopyWorker_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles FileCopyWorker.RunWorkerCompleted
        If e.Error Is Nothing AndAlso File.Exists(FirmwareDestination) Then
            txtUpdateInfo.Text = "Installing firmware, please do not disconnect your Pacemaker..."
            CopyProgressBar.Value = 100

            EjectPacemakerFromComputer()
        Else
            MsgBox("It was not possible to copy the firmware file to your Pacemaker, sorry!", MsgBoxStyle.Critical, "Pacemaker Firmware Failed Updated")
            ' Failure ends the whole application, not only this form.
            Application.Exit()
        End If
    End Sub


    ''' <summary>
    ''' ParseFirmware reads the checkbox during parsing, so the list is fetched again to apply the
    ''' new setting.
    ''' </summary>
    Private Sub ChkBetaFirmware_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkBetaFirmware.CheckedChanged
        If Not DownloadFirmwareInfo.IsBusy Then
            DownloadFirmwareInfo.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Shift on Next sets or clears the version-check bypass after confirmation, then reloads the
    ''' list so groups hidden earlier can reappear.
    ''' </summary>
    Private Sub btnNext_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnNext.KeyDown
        If e.KeyCode = Keys.LShiftKey Or e.KeyCode = Keys.RShiftKey Or e.KeyCode = Keys.Shift Or e.KeyCode = Keys.ShiftKey Then
            If MsgBox("Are you sure you want to disable version checking?" & System.Environment.NewLine & "Upgrading to an unsupported firmware version from the version installed on your Pacemaker might cause your device to stop working or the database holding music become unreadable!", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                IgnoreVersionCheck = True

            Else
                IgnoreVersionCheck = False

            End If
            If Not DownloadFirmwareInfo.IsBusy Then
                DownloadFirmwareInfo.RunWorkerAsync()
            End If
        End If
    End Sub

End Class
