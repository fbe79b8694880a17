Imports System.Net

''' <summary>
''' Each test runs on the one frmMain that WithForm shows, after its first firmware list fetch has
''' ended, so the list is complete when the body starts.
''' </summary>
Public Class FirmwareTests

    <Fact> Sub AvailableFirmwareList()
        WithForm(Sub(Form)
                     Assert.Equal({"Firmware 10", "Firmware 12", "Firmware 13"}, GroupNames(Form))
                     ' Groups and items come in version order, so the second item is Firmware 12
                     ' and must sit in the second group rather than merely in a group with that
                     ' name.
                     Dim Item As ListViewItem = Form.FirmwareListView.Items(1)
                     Assert.Same(Form.FirmwareListView.Groups(1), Item.Group)
                     ' Built with CStr, the expected date text follows the running culture's date
                     ' format rather than a fixed one.
                     Assert.Equal({"Firmware 12: faster track loading", "Release", CStr(#9/15/2011#)}, Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(SubItem) SubItem.Text))
                     ' Tag holds the download URL that the Download and Install button fetches;
                     ' DownloadSelectedFirmware swaps it to make a download fail.
                     Assert.Equal("http://updates.example/downloads/PMUpdater/DFW_12.pfw", Item.Tag)

                     ' Each change of the beta box starts a new fetch by DownloadFirmwareInfo, so
                     ' WaitForList must pass before the groups are read; unchecked, Firmware 13
                     ' drops out.
                     Form.ChkBetaFirmware.Checked = False
                     WaitForList(Form)
                     Assert.Equal({"Firmware 10", "Firmware 12"}, GroupNames(Form))
                     Form.ChkBetaFirmware.Checked = True
                     WaitForList(Form)
                     Assert.Equal({"Firmware 10", "Firmware 12", "Firmware 13"}, GroupNames(Form))

                     ' The update server unreachable: nothing listens on the proxy's port
                     Dim Proxy As IWebProxy = WebRequest.DefaultWebProxy
                     ' DefaultWebProxy is process-wide, so it is put back in Finally even if the
                     ' wait fails, and before the assertion; port 9 has no listener, so the fetch
                     ' fails.
                     WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
                     Try
                         Form.ChkBetaFirmware.Checked = False
                         WaitForList(Form)
                     Finally
                         WebRequest.DefaultWebProxy = Proxy
                     End Try
                     ' A failed fetch leaves the list empty rather than keeping the entries of the
                     ' previous fetch.
                     Assert.Empty(Form.FirmwareListView.Items)
                 End Sub)
    End Sub

    ''' <summary>
    ''' With the device at 12, Firmware 10 is dropped and Firmware 12 stays; at 99 every entry is
    ''' older, so one placeholder group and item remain and download is disabled.
    ''' </summary>
    <Fact> Sub DowngradesAreLeftOut()
        WithForm(Sub(Form)
                     ToFirmwarePage(Form, "12")
                     Assert.Equal({"Firmware 12", "Firmware 13"}, GroupNames(Form))
                     Assert.True(Form.btnDownloadandInstall.Enabled)

                     Form.btnBack.PerformClick()
                     ' The groups are read right after Next with no wait, so the list must be
                     ' rebuilt for the new version at once.
                     ConnectPacemaker(Form, "99")
                     Form.btnNext.PerformClick()
                     Assert.Equal({"No Firmware Updates Available"}, GroupNames(Form))
                     Assert.Equal("No firmware updates are available for your device.", Assert.Single(Form.FirmwareListView.Items.Cast(Of ListViewItem)).Text)
                     Assert.False(Form.btnDownloadandInstall.Enabled)
                 End Sub)
    End Sub

    <Fact> Sub DownloadSelectedFirmware()
        WithForm(Sub(Form)
                     ' At firmware 10 the items are 10, 12, 13, so Items(1) is Firmware 12.
                     ToFirmwarePage(Form, "10")
                     Form.FirmwareListView.Items(1).Selected = True
                     Form.btnDownloadandInstall.PerformClick()
                     Assert.Equal(PAGE_DOWNLOAD, Form.MyTabControl.SelectedIndex)
                     Assert.Equal("Firmware 12", Form.lblDownloadingFirmware.Text)
                     Assert.True(WaitFor(Function() Form.MyTabControl.SelectedIndex = PAGE_FINISH))
                     Dim Downloaded As String = Form.edFirmwareFile.Text
                     Assert.EndsWith("PacemakerFirmwareUpdater\firmware.pfw", Downloaded)
                     ' The download is compared byte for byte with the file the stub server serves
                     ' from ServerFolder.
                     Assert.Equal(File.ReadAllBytes(Path.Combine(ServerFolder, "DFW_12.pfw")), File.ReadAllBytes(Downloaded))
                     Assert.Equal("&Update", Form.btnNext.Text)

                     ' Back, and a download that fails: no firmware file is left to update with
                     Form.btnBack.PerformClick()
                     ' DFW_11.pfw is not in the server folder, so the stub answers 404; Answering
                     ' clicks OK on the resulting message, and WaitFor returns on any page change,
                     ' its result checked by the assertions that follow.
                     Dim Failed As List(Of String) = Answering(DialogResult.OK, Sub()
                                                                                   Form.FirmwareListView.Items(1).Tag = "http://updates.example/downloads/PMUpdater/DFW_11.pfw"
                                                                                   Form.btnDownloadandInstall.PerformClick()
                                                                                   Assert.Equal(PAGE_DOWNLOAD, Form.MyTabControl.SelectedIndex)
                                                                                   WaitFor(Function() Form.MyTabControl.SelectedIndex <> PAGE_DOWNLOAD)
                                                                               End Sub)
                     Assert.StartsWith("Download failed", Assert.Single(Failed))
                     Assert.Equal(PAGE_FIRMWARE, Form.MyTabControl.SelectedIndex)
                     ' The firmware.pfw from the first download is gone after the failure.
                     Assert.False(File.Exists(Downloaded))
                 End Sub)
    End Sub
End Class
