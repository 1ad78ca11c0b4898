' Checks and saves the options form's entries and keeps the side menu's highlight in step with the
' chosen tab. VerifyAppSettings walks the text entries in a fixed order (general page, then the IO
' address, then the reader page) and stops at the first one the validator rejects: it shows an
' error, brings that entry's tab forward and puts focus in it. SaveSettings copies every entry
' into App.Configuration and writes it. Its CInt and CDbl conversions throw on text that does not
' parse as a number, so the checks should pass first. The menu helpers map a tab page to its
' button by name and recolor the buttons so only the chosen one stands out.
Imports System.Configuration
Imports DorreLio.ShippingPortal.TagStructure
Imports NorthernApex
Imports NorthernApex.Configuration
Imports NorthernApex.DorreLio
Imports NorthernApex.DorreLio.Data
Imports NorthernApex.RFID
Imports NorthernApex.Windows
Imports NorthernApex.Windows.Forms

Partial Public Class FrmOptions
    Inherits Form

    ''' <summary>
    ''' Returns True only when all 25 text entries pass IsControlValid. The passing branch of each
    ''' If is empty, and all the work happens in Else. The first failure returns False, so the user
    ''' sees one error at a time, always the earliest in this order, and later entries are not
    ''' checked. Check boxes are not validated here.
    ''' </summary>
    Private Function VerifyAppSettings() As Boolean
        '-----------------------------------------------
        ' Application
        '-----------------------------------------------
        If IsControlValid(txtCoreEndpointName) Then
        Else
            ' Each failure follows the same three steps: show the message, bring the entry's tab
            ' forward, then select the entry.
            BigMessageBox.Show(
                "Core Endpoint Name is invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            ' The string is the tab page's Name used as a key, so it must match exactly. The same
            ' "tab" prefix naming is what LinkedMenuButtonName relies on to find the matching menu
            ' button.
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            ' Select comes after the tab switch because a control on a hidden page cannot take
            ' focus, so selecting it first would leave the caret elsewhere.
            txtCoreEndpointName.Select()
            Return False
        End If

        If IsControlValid(txtStationName) Then
        Else
            BigMessageBox.Show(
                "Station Name is empty or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtStationName.Select()
            Return False
        End If

        If IsControlValid(txtAssemblySuffixes) Then
        Else
            BigMessageBox.Show(
                "Assembly Suffixes zero, blank, empty or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtAssemblySuffixes.Select()
            Return False
        End If

        If IsControlValid(txtDisableReadTmr) Then
        Else
            BigMessageBox.Show(
                "Disable Read Timer is invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtDisableReadTmr.Select()
            Return False
        End If

        If IsControlValid(txtRescanResetTimer) Then
        Else
            BigMessageBox.Show(
                "Rescan Reset Timer is invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtRescanResetTimer.Select()
            Return False
        End If

        If IsControlValid(txtDupTagReportTimer) Then
        Else
            BigMessageBox.Show(
                "DupTagRept is zero, blank, empty or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtDupTagReportTimer.Select()
            Return False
        End If

        If IsControlValid(txtTagCountResetTimer) Then
        Else
            BigMessageBox.Show(
                "TagCountMonResetTimer is zero, blank, empty or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtTagCountResetTimer.Select()
            Return False
        End If

        ' chkStackLight is not consulted, so this address must pass even when the stack light is
        ' switched off.
        If IsControlValid(txtIOIP) Then
        Else
            BigMessageBox.Show(
                "G120 IOIP addres invalid",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            ' The stack-light address sits on the IO page rather than the general page, so a
            ' different tab is brought forward here.
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabIO")
            txtIOIP.Select()
            Return False
        End If

        '-----------------------------------------------
        ' RFID Reader Settings
        '-----------------------------------------------
        ' Antenna RFID Power
        If IsControlValid(txtAnt1RFIDPower) Then
        Else
            ' The reader page is checked as eight power entries, then eight sensitivity entries,
            ' then the address. The antenna enable boxes are not consulted, so a disabled
            ' antenna's values must still pass.
            BigMessageBox.Show(
                "Ant 1 RFID Power Invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt1RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt2RFIDPower) Then
        Else
            BigMessageBox.Show(
                "Antena 2 RFID Power Zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt2RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt3RFIDPower) Then
        Else
            BigMessageBox.Show(
                "Antenna 3 RFID Power Zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt3RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt4RFIDPower) Then
        Else
            BigMessageBox.Show(
                "ANT4 RFID Power invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt4RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt5RFIDPower) Then
        Else
            BigMessageBox.Show(
                "Antenna 5 RFID Power Zero, blank or invalid",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt5RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt6RFIDPower) Then
        Else
            BigMessageBox.Show(
                "Antenna 6 RFID Power Zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt6RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt7RFIDPower) Then
        Else
            BigMessageBox.Show(
                "Antenna 7 RFID Power Zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt7RFIDPower.Select()
            Return False
        End If

        If IsControlValid(txtAnt8RFIDPower) Then
        Else
            BigMessageBox.Show(
                "Antenna 8 RFID Power Zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt8RFIDPower.Select()
            Return False
        End If

        ' Antenna Rx Sensitivity
        If IsControlValid(txtAnt1RxSensitivity) Then
        Else
            ' Sensitivity entries are checked only after all eight power entries have passed, so a
            ' bad sensitivity is reported only once every power value is accepted.
            BigMessageBox.Show(
                "Antenna 1 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt1RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt2RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 2 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt2RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt3RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 3 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt3RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt4RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 4 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt4RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt5RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 5 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt5RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt6RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 6 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt6RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt7RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 7 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt7RxSensitivity.Select()
            Return False
        End If

        If IsControlValid(txtAnt8RxSensitivity) Then
        Else
            BigMessageBox.Show(
                "Antenna 8 Rx Sensitivity is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtAnt8RxSensitivity.Select()
            Return False
        End If

        ' The reader address is the last check, reached only when every earlier entry passed.
        If IsControlValid(txtReaderIP) Then
        Else
            BigMessageBox.Show(
                "RFID Reader IP Address is zero, blank or invalid.",
                "Entry Error",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1
            )
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtReaderIP.Select()
            Return False
        End If
        ' Reaching here means all 25 entries passed in order, so SaveSettings can convert them.
        Return True

    End Function

    ''' <summary>
    ''' True only when the form's validator vouches for the entry; an entry it holds no rule for
    ''' fails.
    ''' </summary>
    Private Function IsControlValid(c As Control) As Boolean
        Return mValidator.IsValid(c)
    End Function

    ''' <summary>
    ''' Assigns every property first and calls Write once at the end. If a conversion throws
    ''' partway, the properties already assigned stay changed in App.Configuration but Write is
    ''' never reached.
    ''' </summary>
    Private Sub SaveSettings()
        '-----------------------------------------------
        ' Application and Logging 
        '-----------------------------------------------
        App.Configuration.CoreEndPointName = txtCoreEndpointName.Text
        ' Text entries are stored as typed, with no trimming.
        App.Configuration.StationName = txtStationName.Text
        App.Configuration.VerboseLoggingEnabled = cbEnableVerboseLogging.Checked
        App.Configuration.MsgToggle = chkMsgToggle.Checked
        ' CInt parses the text as a number and rounds halves to even, so "2.5" stores 2 and "3.5"
        ' stores 4. Text outside the Integer range throws OverflowException.
        App.Configuration.RescanResetTmr = CInt(txtRescanResetTimer.Text)
        App.Configuration.Assembly_Suffixes = txtAssemblySuffixes.Text
        ' CDbl keeps fractions, so "1.5" stays 1.5. Parsing follows the current culture, so the
        ' decimal separator must match the machine's regional settings.
        App.Configuration.RFID_DisableReadDelay = CDbl(txtDisableReadTmr.Text)
        ' The tag-count reset entry is stored as a Double, so fractions are kept here too.
        App.Configuration.Time_Reset_Count = CDbl(txtTagCountResetTimer.Text)
        ' The duplicate-tag report entry is stored in RFID_ScanTime_Sec as a whole number, rounded
        ' like the rescan timer above.
        App.Configuration.RFID_ScanTime_Sec = CInt(txtDupTagReportTimer.Text)
        ' The stack-light address and its on/off flag are stored independently, so the address is
        ' kept even when the flag is False.
        App.Configuration.G120IPAddress = txtIOIP.Text
        App.Configuration.UserG120 = chkStackLight.Checked

        '-----------------------------------------------
        ' Reader
        '-----------------------------------------------
        App.Configuration.Ant1TxPower_dBm = CDbl(txtAnt1RFIDPower.Text)
        App.Configuration.Ant2TxPower_dBm = CDbl(txtAnt2RFIDPower.Text)
        App.Configuration.Ant3TxPower_dBm = CDbl(txtAnt3RFIDPower.Text)
        App.Configuration.Ant4TxPower_dBm = CDbl(txtAnt4RFIDPower.Text)
        App.Configuration.Ant5TxPower_dBm = CDbl(txtAnt5RFIDPower.Text)
        App.Configuration.Ant6TxPower_dBm = CDbl(txtAnt6RFIDPower.Text)
        App.Configuration.Ant7TxPower_dBm = CDbl(txtAnt7RFIDPower.Text)
        App.Configuration.Ant8TxPower_dBm = CDbl(txtAnt8RFIDPower.Text)

        ' Sensitivity is parsed as a Double and then rounded to Integer with halves to even. For
        ' example, "-70.5" becomes -70.5 and then -70, while "-71.5" becomes -72.
        App.Configuration.Ant1RxSens_dBm = CInt(CDbl(txtAnt1RxSensitivity.Text))
        App.Configuration.Ant2RxSens_dBm = CInt(CDbl(txtAnt2RxSensitivity.Text))
        App.Configuration.Ant3RxSens_dBm = CInt(CDbl(txtAnt3RxSensitivity.Text))
        App.Configuration.Ant4RxSens_dBm = CInt(CDbl(txtAnt4RxSensitivity.Text))
        App.Configuration.Ant5RxSens_dBm = CInt(CDbl(txtAnt5RxSensitivity.Text))
        App.Configuration.Ant6RxSens_dBm = CInt(CDbl(txtAnt6RxSensitivity.Text))
        App.Configuration.Ant7RxSens_dBm = CInt(CDbl(txtAnt7RxSensitivity.Text))
        App.Configuration.Ant8RxSens_dBm = CInt(CDbl(txtAnt8RxSensitivity.Text))

        ' Enable flags are saved exactly as ticked, independent of the power and sensitivity
        ' values above.
        App.Configuration.Ant1Enabled = cbEnableAnt1.Checked
        App.Configuration.Ant2Enabled = cbEnableAnt2.Checked
        App.Configuration.Ant3Enabled = cbEnableAnt3.Checked
        App.Configuration.Ant4Enabled = cbEnableAnt4.Checked
        App.Configuration.Ant5Enabled = cbEnableAnt5.Checked
        App.Configuration.Ant6Enabled = cbEnableAnt6.Checked
        App.Configuration.Ant7Enabled = cbEnableAnt7.Checked
        App.Configuration.Ant8Enabled = cbEnableAnt8.Checked

        ' The reader address is the last property set before Write persists the whole
        ' configuration.
        App.Configuration.Impinj_Reader_Address = txtReaderIP.Text

        ' Write to  Config object
        App.Configuration.Write()
    End Sub

#Region "Menu Construction"

    ''' <summary>
    ''' Returns Nothing when menu is Nothing, when no control has that name, or when the first match
    ''' is not a Button. A Label sharing the name ahead of a Button therefore hides the Button.
    ''' </summary>
    Private Function FindMenuButton(menu As TableLayoutPanel, buttonName As String) As Button
        If menu Is Nothing Then Return Nothing
        Return TryCast(FindControl(menu, buttonName), Button)
    End Function

    ''' <summary>
    ''' Checks all direct children first, then searches inside each child in Controls order. A
    ''' direct child therefore wins over a deeper control with the same name, and among deeper
    ''' matches the first container in order wins. Returns Nothing when nothing matches. parent must
    ''' not be Nothing, which FindMenuButton guards.
    ''' </summary>
    Private Function FindControl(parent As Control, controlName As String) As Control
        For Each child As Control In parent.Controls
            If child.Name = controlName Then Return child
        Next

        For Each child As Control In parent.Controls
            ' Each child's whole subtree is searched before moving to the next child, so nesting
            ' depth sets the recursion depth.
            Dim found As Control = FindControl(child, controlName)
            If found IsNot Nothing Then Return found
        Next

        Return Nothing
    End Function

#End Region

#Region "Tab Highlights"

    ''' <summary>
    ''' First resets every menu entry to the default color, then greens the chosen one. Passing
    ''' Nothing clears the green but leaves the borders as they were, because PointerBorder only
    ''' runs for a real button.
    ''' </summary>
    Private Sub MenuTableLayoutPanelHighlight(menuButton As Button)
        For Each menuEntry In tlpMenu.Controls
            ' CType throws InvalidCastException if tlpMenu holds anything other than a Button, so
            ' the menu panel must contain only buttons.
            CType(menuEntry, Button).BackColor = SystemColors.Control
        Next
        If menuButton IsNot Nothing Then
            menuButton.BackColor = Color.LightGreen
            ' The border is set after the color so the chosen button gets both marks together.
            PointerBorder(menuButton)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the first three characters of the tab page's Name with "btn", so a page named
    ''' "tabGeneral" maps to "btnGeneral". A name shorter than three characters throws
    ''' ArgumentOutOfRangeException, and page must not be Nothing. The result must equal a menu
    ''' control's Name for FindMenuButton to find it.
    ''' </summary>
    Private Function LinkedMenuButtonName(page As TabPage) As String
        Return "btn" & page.Name.Substring(3)
    End Function

    ''' <summary>
    ''' Marks the highlighted menu button with a thick dark border and gives the others a thin one.
    ''' </summary>
    Private Sub PointerBorder(menuButton As Button)
        ' The typed For Each casts each child to Button, so a non-button in tlpMenu throws here as
        ' well.
        For Each menuEntry As Button In tlpMenu.Controls
            ' Matching is by reference, so a button from outside tlpMenu leaves every entry with
            ' the thin border.
            menuEntry.FlatAppearance.BorderColor = If(menuEntry Is menuButton, Color.DarkGreen, SystemColors.ControlDark)
            menuEntry.FlatAppearance.BorderSize = If(menuEntry Is menuButton, 3, 1)
        Next
    End Sub

#End Region

End Class
