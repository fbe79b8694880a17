Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Covers moving between pages with Next and Back, the checks made on a typed firmware path, Shift
''' on Next, and the layout of ucHideableTabControl.
''' </summary>
Public Class WizardTests

    <Fact> Sub StartOpensTheAboutPage()
        WithForm(Sub(Form)
                     Assert.Equal(PAGE_ABOUT, Form.MyTabControl.SelectedIndex)
                     Assert.True(Form.MyTabControl.HideTabs)
                     Assert.Equal("Pacemaker Firmware Updater", Form.txtTitle.Text)
                     Assert.NotEmpty(Form.Label13.Text)
                     Assert.NotEmpty(Form.Label2.Text)
                     Assert.False(Form.btnBack.Visible)
                     Assert.True(Form.btnNext.Visible AndAlso Form.btnNext.Enabled)
                 End Sub)
    End Sub

    ''' <summary>
    ''' With no Pacemaker, the detection page keeps Next disabled; Back to the About page hides Back
    ''' and enables Next again.
    ''' </summary>
    <Fact> Sub NextAndBackWithoutAPacemaker()
        WithForm(Sub(Form)
                     Form.btnNext.PerformClick()
                     Assert.Equal(PAGE_DETECT, Form.MyTabControl.SelectedIndex)
                     Assert.True(Form.btnBack.Visible)
                     Assert.StartsWith("Your Pacemaker is not detected.", Form.txtPacemakerState.Text)
                     Assert.False(Form.btnNext.Enabled)
                     Form.btnBack.PerformClick()
                     Assert.Equal(PAGE_ABOUT, Form.MyTabControl.SelectedIndex)
                     Assert.False(Form.btnBack.Visible)
                     Assert.True(Form.btnNext.Enabled)
                 End Sub)
    End Sub

    <Fact> Sub HideableTabControlDisplayRectangle()
        WithForm(Sub(Form)
                     Dim Tabs As ucHideableTabControl = Form.MyTabControl
                     ' With tabs hidden, the pages fill the whole control.
                     Assert.Equal(New Rectangle(0, 0, Tabs.Width, Tabs.Height), Tabs.DisplayRectangle)
                     Tabs.Multiline = False
                     ' Read through the TabControl type, Multiline is still True although False
                     ' was just set.
                     Assert.True(CType(Tabs, TabControl).Multiline)

                     Tabs.HideTabs = False
                     Tabs.ItemSize = New Size(80, 20)
                     ' Header top for tabs on top: 5 plus 20 per row, so one row gives 25 and the
                     ' rectangle (4, 25, Width-8, Height-29).
                     Dim Header As Integer = 5 + 20 * Tabs.RowCount
                     Assert.Equal(New Rectangle(4, Header, Tabs.Width - 8, Tabs.Height - Header - 4), Tabs.DisplayRectangle)
                     Tabs.Alignment = TabAlignment.Left
                     Tabs.Appearance = TabAppearance.Buttons
                     ' Left-aligned buttons take 3 plus the item width of 80 per row: one row
                     ' gives 83 and the rectangle (83, 4, Width-87, Height-8).
                     Header = (3 + 80) * Tabs.RowCount
                     Assert.Equal(New Rectangle(Header, 4, Tabs.Width - Header - 4, Tabs.Height - 8), Tabs.DisplayRectangle)
                 End Sub)
    End Sub

    <Fact> Sub TypedFirmwarePathAndNext()
        WithForm(Sub(Form)
                     Dim Root As String = ToFirmwarePage(Form, "10")
                     ' Next is disabled on the firmware page until a file is given.
                     Assert.False(Form.btnNext.Enabled)
                     ' Back from the Apply Update page, Next serves the typed path
                     Dim Firmware As String = FirmwareFile("DFW_12.pfw", {})
                     ChooseFile(Form, Firmware)
                     Assert.Equal("&Update", Form.btnNext.Text)
                     Form.btnBack.PerformClick()
                     Assert.Equal(PAGE_FIRMWARE, Form.MyTabControl.SelectedIndex)
                     Assert.Equal("&Next", Form.btnNext.Text)

                     Form.edFirmwareFile.Text = ""
                     ' Empty and missing paths each give one message and keep the wizard on the
                     ' firmware page.
                     Assert.Equal({"You have not specified the firmware file location!"}, Answering(DialogResult.OK, AddressOf Form.btnNext.PerformClick))
                     Form.edFirmwareFile.Text = Firmware & ".missing"
                     Assert.Equal({"The firmware file you have specified does not exist!"}, Answering(DialogResult.OK, AddressOf Form.btnNext.PerformClick))
                     Assert.Equal(PAGE_FIRMWARE, Form.MyTabControl.SelectedIndex)
                     ' Another file typed than the one chosen before: Update copies the typed one
                     Dim Typed As String = FirmwareFile("DFW_13.pfw", {1, 2, 3})
                     ' A path typed over the chosen one must win: the file copied is the typed
                     ' DFW_13.pfw, under its own name.
                     Form.edFirmwareFile.Text = Typed
                     Form.btnNext.PerformClick()
                     Assert.Equal(PAGE_FINISH, Form.MyTabControl.SelectedIndex)
                     Assert.Equal("&Update", Form.btnNext.Text)
                     Form.btnNext.PerformClick()
                     WaitFor(Function() Not Form.FileCopyWorker.IsBusy)
                     ' The bytes 1, 2, 3 tell the typed file apart from the empty DFW_12.pfw
                     ' chosen before.
                     Assert.Equal({1, 2, 3}, File.ReadAllBytes(Root & ".Pacemaker/DFW_13.pfw"))
                 End Sub)
    End Sub

    <Fact> Sub ShiftOnNextTurnsTheVersionCheckOff()
        WithForm(Sub(Form)
                     ToFirmwarePage(Form, "12")
                     Dim PressShift As Action = Sub()
                                                    Dim Args As Object() = {New KeyEventArgs(Keys.ShiftKey Or Keys.Shift)}
                                                    ' OnKeyDown is protected, so it is invoked by
                                                    ' reflection with Shift held; WaitForList follows
                                                    ' because a Yes answer rebuilds the list.
                                                    GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.btnNext, Args)
                                                    WaitForList(Form)
                                                End Sub
                     ' No keeps version checking on, so Firmware 10 stays filtered out; Yes below
                     ' turns it off and the downgrade appears.
                     Dim Asked As List(Of String) = Answering(DialogResult.No, PressShift)
                     Assert.StartsWith("Are you sure you want to disable version checking?", Assert.Single(Asked))
                     Assert.Equal({"Firmware 12", "Firmware 13"}, GroupNames(Form))

                     Answering(DialogResult.Yes, PressShift)
                     Assert.Equal({"Firmware 10", "Firmware 12", "Firmware 13"}, GroupNames(Form))
                 End Sub)
    End Sub
End Class
