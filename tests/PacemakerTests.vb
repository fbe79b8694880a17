''' <summary>
''' Drives frmMain through Pacemaker detection, browsing for a firmware file and applying an update,
''' with a temp folder from ConnectPacemaker standing in for the device. The update tests always go
''' ToFirmwarePage, then ChooseFile, then Next, which is the Update button on the finish page.
''' ApplyUpdate is shared by the Yes and No tests for the overwrite prompt. The full-device test
''' lowers the process's file size limit through libc and ignores SIGXFSZ, so that a write past 64
''' KiB fails with an error and does not end the process; it then restores the limit in Finally.
''' </summary>
Public Class PacemakerTests

    <Fact> Sub PacemakerDetection()
        WithForm(Sub(Form)
                     Form.btnNext.PerformClick()
                     ' The values asserted next come from the system.xml that ConnectPacemaker
                     ' writes: serial PM-0042, software 1.5, bootloader 3, and firmware as given.
                     ConnectPacemaker(Form, "12")
                     Assert.Equal("Your Pacemaker is connected", Form.txtPacemakerState.Text)
                     Assert.Equal({"PM-0042", "1.5", "12", "3"}, {Form.txtSerialNo.Text, Form.txtSoftware.Text, Form.txtFirmware.Text, Form.txtBootloader.Text})
                     Assert.True(Form.pnlPacemakerInfo.Visible)
                     Assert.True(Form.btnNext.Enabled)

                     ' DeviceChange sends message 537, WM_DEVICECHANGE, straight into the form's
                     ' WndProc through reflection.
                     DeviceChange(Form, frmMain.WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEREMOVECOMPLETE)
                     Assert.StartsWith("Your Pacemaker is not detected.", Form.txtPacemakerState.Text)
                     Assert.Equal({"", "", "", ""}, {Form.txtSerialNo.Text, Form.txtSoftware.Text, Form.txtFirmware.Text, Form.txtBootloader.Text})
                     Assert.False(Form.btnNext.Enabled)

                     ' A drive without system.xml
                     ConnectPacemaker(Form)
                     Assert.Equal("Your Pacemaker is connected", Form.txtPacemakerState.Text)
                     Assert.False(Form.pnlPacemakerInfo.Visible)
                     Assert.Equal("", Form.txtFirmware.Text)
                 End Sub)
    End Sub

    ''' <summary>
    ''' All three files are empty, so the form's verdict rests on the file name alone: DFW_10 is
    ''' older than the device's 12, notes.pfw has no version to read, and DFW_12, equal to the
    ''' device's version, passes with no message.
    ''' </summary>
    <Fact> Sub BrowseForAFirmwareFile()
        WithForm(Sub(Form)
                     ToFirmwarePage(Form, "12")
                     Assert.Equal({"Due to changes in the database structure a firmware downgrade is not possible using this application!"}, ChooseFile(Form, FirmwareFile("DFW_10.pfw", {})))
                     Assert.Equal("", Form.edFirmwareFile.Text)
                     Assert.Equal({"The file notes.pfw does not look to be a valid firmware file!"}, ChooseFile(Form, FirmwareFile("notes.pfw", {})))
                     Assert.Equal(PAGE_FIRMWARE, Form.MyTabControl.SelectedIndex)

                     Dim Firmware As String = FirmwareFile("DFW_12.pfw", {})
                     Assert.Empty(ChooseFile(Form, Firmware))
                     Assert.Equal(Firmware, Form.edFirmwareFile.Text)
                     Assert.Equal(PAGE_FINISH, Form.MyTabControl.SelectedIndex)
                 End Sub)
    End Sub

    ' The Pacemaker already holds an older copy of the firmware: Yes copies it afresh
    <Fact> Sub ApplyUpdateOverwritingTheCopy()
        ApplyUpdate(DialogResult.Yes)
    End Sub

    ' No goes straight to the eject
    <Fact> Sub ApplyUpdateKeepingTheCopy()
        ApplyUpdate(DialogResult.No)
    End Sub

    ' The Pacemaker is full partway through the copy: the update fails and no part of the firmware stays on it
    <Fact> Sub ApplyUpdateOnAFullPacemaker()
        ' 100000 zero bytes, well past the 65536-byte limit set below, so the copy fails partway
        ' through.
        Dim Firmware As String = FirmwareFile("DFW_12.pfw", New Byte(99999) {})
        WithForm(Sub(Form)
                     ' Root ends with a directory separator, so the path can be appended directly.
                     Dim OnDevice As String = ToFirmwarePage(Form, "10") & ".Pacemaker/DFW_12.pfw"
                     ChooseFile(Form, Firmware)
                     ' Files can't grow past 64 KiB while Update runs: a write past it fails, as on a full device
                     Dim Limit As RLimit
                     ' Only the soft limit, Current, is changed; its old value is kept to be
                     ' restored afterwards.
                     getrlimit(RLIMIT_FSIZE, Limit)
                     Dim Unlimited As ULong = Limit.Current
                     ' Handler 1 is SIG_IGN; without it, SIGXFSZ's default action would end the
                     ' whole test process instead of making the write fail.
                     signal(SIGXFSZ, New IntPtr(1))
                     Limit.Current = 65536
                     setrlimit(RLIMIT_FSIZE, Limit)
                     Dim Told As List(Of String)
                     Try
                         Told = Answering(DialogResult.OK, Sub()
                                                              Form.btnNext.PerformClick()
                                                              WaitFor(Function() Not Form.FileCopyWorker.IsBusy)
                                                          End Sub)
                     Finally
                         ' The limit holds for the whole process, so leaving it set would make
                         ' later file writes in the run fail.
                         Limit.Current = Unlimited
                         setrlimit(RLIMIT_FSIZE, Limit)
                     End Try
                     Assert.Equal({"It was not possible to copy the firmware file to your Pacemaker, sorry!"}, Told)
                     ' No partial DFW_12.pfw may be left on the device after the failure.
                     Assert.False(File.Exists(OnDevice))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Laid out like libc's struct rlimit, soft limit then hard limit, as two 64-bit fields; the
    ''' field order matters because it is passed by reference to getrlimit and setrlimit.
    ''' </summary>
    Private Structure RLimit
        Public Current As ULong
        Public Maximum As ULong
    End Structure
    ''' <summary>
    ''' Linux values for the file size resource and the file size signal.
    ''' </summary>
    Private Const RLIMIT_FSIZE As Integer = 1, SIGXFSZ As Integer = 25
    Private Declare Function getrlimit Lib "libc" (Resource As Integer, ByRef Limit As RLimit) As Integer
    Private Declare Function setrlimit Lib "libc" (Resource As Integer, ByRef Limit As RLimit) As Integer
    Private Declare Function signal Lib "libc" (Number As Integer, Handler As IntPtr) As IntPtr

    Private Sub ApplyUpdate(Answer As DialogResult)
        ' 100000 bytes cycling through 0 to 250; with a period of 251, a block written in the
        ' wrong place or repeated changes the bytes compared below.
        Dim Firmware As String = FirmwareFile("DFW_12.pfw", Enumerable.Range(0, 100000).Select(Function(I) CByte(I Mod 251)).ToArray())
        WithForm(Sub(Form)
                     Dim OnDevice As String = ToFirmwarePage(Form, "10") & ".Pacemaker/DFW_12.pfw"
                     ' An existing file of the same name on the device is what makes the form ask
                     ' before overwriting.
                     File.WriteAllText(OnDevice, "older copy")
                     ChooseFile(Form, Firmware)
                     Dim Asked As List(Of String) = Answering(Answer, Sub()
                                                                          Form.btnNext.PerformClick()
                                                                          ' The wait ends once the form reports that it is
                                                                          ' installing, the state reached after the copy and
                                                                          ' the eject.
                                                                          WaitFor(Function() Form.txtUpdateInfo.Text.StartsWith("Installing firmware"))
                                                                      End Sub)
                     Assert.Equal({"The firmware file is already on your Pacemaker, do you want to overwrite it?"}, Asked)
                     ' Yes must leave the new bytes on the device; No must leave the old text
                     ' untouched.
                     Assert.Equal(If(Answer = DialogResult.Yes, File.ReadAllBytes(Firmware), Text.Encoding.ASCII.GetBytes("older copy")), File.ReadAllBytes(OnDevice))
                     Assert.Equal(100, Form.CopyProgressBar.Value)
                     Assert.True(Form.CopyProgressBar.Visible)
                     Assert.False(Form.btnNext.Visible)
                     ' The eject tool ran (else a message would have asked to eject by hand): waiting for the device
                     Assert.Equal(ProgressBarStyle.Marquee, Form.InstallProgressBar.Style)
                     ' The private field is read by reflection; True means the form now waits for
                     ' the device to finish updating.
                     Assert.True(GetType(frmMain).GetField("AreWeWaitingForUpdateToFinish", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form))
                 End Sub)
    End Sub
End Class
