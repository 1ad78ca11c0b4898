' Handles the options dialog: it loads configured values into the form, accepts or cancels it,
' switches between option pages from a menu of buttons, changes the stored password hash and
' toggles verbose file logging. LoadOptions and the password handler both open with
' CodeProtect.Start, act only when HasAccess returns true, and end with CodeProtect.Reset. Page
' switching runs through the two OptSetPanel overloads, which share mCurrentTabPage. The validator
' focus callback uses the same path to bring a control's page into view.
Imports NorthernApex.Logger
Imports NorthernApex.DorreLio.Logic
Imports NorthernApex.Windows.Forms

Partial Public Class FrmOptions
    Inherits System.Windows.Forms.Form

#Region "Form Methods And Events"
    ''' <summary>
    ''' Loads every field from App.Configuration. Everything inside runs only when HasAccess returns
    ''' true. Otherwise no text box is registered with mValidator and no check box is set.
    ''' </summary>
    Private Sub LoadOptions()
        CodeProtect.Start(Key.ENCRYPT)
        If CodeProtect.HasAccess(App.Product.KeyCode, App.EncryptionKey) Then
            mValidator.AddNotBlank(txtCoreEndpointName, App.Configuration.CoreEndPointName)
            mValidator.AddNotBlank(txtStationName, App.Configuration.StationName)
            mValidator.AddCustomRegEx(txtIOIP, App.Configuration.G120IPAddress, RegExFilters.IPv4, False)
            ' Both timers accept whole numbers from 1 to 99999, so a value of 0 falls outside the
            ' range passed.
            mValidator.AddInteger(txtRescanResetTimer, App.Configuration.RescanResetTmr, 1, 99999, False, False)
            mValidator.AddInteger(txtDupTagReportTimer, App.Configuration.RFID_ScanTime_Sec, 1, 99999, False, False)
            mValidator.AddCustomRegEx(txtAssemblySuffixes, App.Configuration.Assembly_Suffixes, RegExFilters.Filters4, False)
            ' The disable-read delay may be 0, up to 60. The tag-count reset below must be at
            ' least 1 and may reach 3600.
            mValidator.AddDouble(txtDisableReadTmr, App.Configuration.RFID_DisableReadDelay, 0, 60, 4, False, False)
            mValidator.AddDouble(txtTagCountResetTimer, App.Configuration.Time_Reset_Count, 1, 3600, 4, False, False)

            ' Check boxes are assigned directly and are not registered with mValidator.
            chkStackLight.Checked = App.Configuration.UserG120
            ' Setting Checked raises CheckedChanged only when the value differs from the box's
            ' current state. Loading True here therefore runs
            ' cbEnableVerboseLogging_CheckedChanged and switches the logger at load time.
            cbEnableVerboseLogging.Checked = App.Configuration.VerboseLoggingEnabled
            chkMsgToggle.Checked = App.Configuration.MsgToggle

            ' Transmit power bounds are 10 to 32 for all eight antennas.
            mValidator.AddDouble(txtAnt1RFIDPower, App.Configuration.Ant1TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt2RFIDPower, App.Configuration.Ant2TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt3RFIDPower, App.Configuration.Ant3TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt4RFIDPower, App.Configuration.Ant4TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt5RFIDPower, App.Configuration.Ant5TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt6RFIDPower, App.Configuration.Ant6TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt7RFIDPower, App.Configuration.Ant7TxPower_dBm, 10, 32, 5, False, False)
            mValidator.AddDouble(txtAnt8RFIDPower, App.Configuration.Ant8TxPower_dBm, 10, 32, 5, False, False)

            ' Receive sensitivity bounds are negative: -80 to -30. A value of -85 or -20 lies
            ' outside them.
            mValidator.AddDouble(txtAnt1RxSensitivity, App.Configuration.Ant1RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt2RxSensitivity, App.Configuration.Ant2RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt3RxSensitivity, App.Configuration.Ant3RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt4RxSensitivity, App.Configuration.Ant4RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt5RxSensitivity, App.Configuration.Ant5RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt6RxSensitivity, App.Configuration.Ant6RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt7RxSensitivity, App.Configuration.Ant7RxSens_dBm, -80, -30, 5, False, False)
            mValidator.AddDouble(txtAnt8RxSensitivity, App.Configuration.Ant8RxSens_dBm, -80, -30, 5, False, False)

            cbEnableAnt1.Checked = App.Configuration.Ant1Enabled
            cbEnableAnt2.Checked = App.Configuration.Ant2Enabled
            cbEnableAnt3.Checked = App.Configuration.Ant3Enabled
            cbEnableAnt4.Checked = App.Configuration.Ant4Enabled
            cbEnableAnt5.Checked = App.Configuration.Ant5Enabled
            cbEnableAnt6.Checked = App.Configuration.Ant6Enabled
            cbEnableAnt7.Checked = App.Configuration.Ant7Enabled
            cbEnableAnt8.Checked = App.Configuration.Ant8Enabled
            mValidator.AddCustomRegEx(txtReaderIP, App.Configuration.Impinj_Reader_Address, RegExFilters.IPv4, False)

        End If
        ' Reset sits outside the If, so it runs whether or not access was granted.
        CodeProtect.Reset()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' DialogResult is assigned only after verification and saving succeed. On failure the
        ' dialog stays open with the user's entries intact.
        If VerifyAppSettings() Then
            SaveSettings()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Assigning Cancel closes a modal dialog, and no settings are saved on this path.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region
    Private Sub OptPanelButtons_Click(sender As Object, e As EventArgs) Handles btnIO.Click, btnSecurity.Click, btnRFIDReader.Click, btnGeneral.Click
        ' TryCast yields Nothing when sender is not a Button. OptSetPanel(Button) then does
        ' nothing.
        Dim menuButton As Button = TryCast(sender, Button)
        MenuTableLayoutPanelHighlight(menuButton)
        OptSetPanel(menuButton)
    End Sub

#Region "Security"
    Private Sub btnSetNewPassword_Click(sender As Object, e As EventArgs) Handles btnSetNewPassword.Click
        CodeProtect.Start(Key.DECRYPT)
        If CodeProtect.HasAccess(App.Product.KeyCode, App.EncryptionKey) Then
            ' Only hashes are compared: the text typed as the current password is hashed and
            ' checked against the stored hash.
            If NorthernApex.Utility.Security.EncryptStringSHA256(txtCurrentPassword.Text) = App.Configuration.InstalledResourceCode Then ' <--- Change the password setting          
                ' Two empty new-password entries are equal and pass this test.
                If txtNewPassword1.Text = txtNewPassword2.Text Then
                    App.Configuration.InstalledResourceCode = NorthernApex.Utility.Security.EncryptStringSHA256(txtNewPassword1.Text)
                    ' Write persists the new hash at once, independent of whether the dialog later
                    ' ends with OK or Cancel.
                    App.Configuration.Write()
                    ' Clearing all three boxes leaves no password text on the form after a
                    ' successful change.
                    txtCurrentPassword.Text = Nothing
                    txtNewPassword1.Text = Nothing
                    txtNewPassword2.Text = Nothing
                Else
                    BigMessageBox.Show("Your new password entries must match exactly.",
                                       "Info", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
                End If
            Else
                BigMessageBox.Show("Your current password does not match the password on file.",
                                       "Info", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End If
        CodeProtect.Reset()
    End Sub

#End Region

    Public Sub MValidator_MovingFocusToControl(Ctrl As Control)
        ' Only a control placed directly on a TabPage yields a page here. A control nested inside
        ' another container gives Nothing, and no page changes. Passing Nothing for the button
        ' makes the overload look the button up from the page.
        OptSetPanel(TryCast(Ctrl.Parent, TabPage), Nothing)
    End Sub

    Private Sub OptSetPanel(menuButton As Button)
        If menuButton IsNot Nothing Then
            Dim page As TabPage
            ' Maps a menu button to its page by name: btnSecurity gives "tab" + "Security" =
            ' "tabSecurity". A new menu button needs a page named to match.
            page = TryCast(FindControl(tbcPanels, "tab" + menuButton.Name.Substring(3)), TabPage)
            OptSetPanel(page, menuButton)
        End If
    End Sub
    ''' <summary>
    ''' Shows the page and sets the heading label. When no button is given, the button is found from
    ''' the page's linked name.
    ''' </summary>
    Private Sub OptSetPanel(page As TabPage, menuButton As Button)
        If page IsNot Nothing Then
            ' Reselecting the current page is skipped, so the label is not rewritten.
            If Not page.Equals(mCurrentTabPage) Then
                tbcPanels.SelectedTab = page
                mCurrentTabPage = page
                'Then get the proper button item with the information to set the colors.
                If menuButton Is Nothing Then
                    menuButton = FindMenuButton(tlpMenu, LinkedMenuButtonName(page))
                End If
                If menuButton IsNot Nothing Then
                    ' For example, a button with the text "Security" gives "Security
                    ' Configuration".
                    lblOptionName.Text = menuButton.Text + " Configuration"
                Else
                    ' Fallback used when no menu button is linked to the page.
                    lblOptionName.Text = "Customer Configuration"

                End If
            End If
        End If
    End Sub

    Private Sub cbEnableVerboseLogging_CheckedChanged(sender As Object, e As EventArgs) Handles cbEnableVerboseLogging.CheckedChanged
        If cbEnableVerboseLogging.Checked Then
            ' Image index 0 marks the checked state and 1 the cleared state.
            cbEnableVerboseLogging.ImageIndex = 0
            ' Switches the file logger level: Verbose is added and Comment removed when checked,
            ' and the reverse happens when cleared.
            AppLogger.Add(New FileLogger(LogLevel.Verbose))
            AppLogger.Remove(New FileLogger(LogLevel.Comment))
        Else
            cbEnableVerboseLogging.ImageIndex = 1
            AppLogger.Add(New FileLogger(LogLevel.Comment))
            AppLogger.Remove(New FileLogger(LogLevel.Verbose))
        End If
    End Sub
End Class
