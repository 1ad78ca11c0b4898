' Prepares the options form: the constructor records the view-only flag and the LLRPControl, then
' OnLoad shows the version, enables or disables the tab pages, opens the General panel, attaches
' the validator's focus handler and finally calls LoadOptions.
Imports Westwind.Utilities
Imports RenleTro.MicroIO
Imports NorthernApex.RFID.Impinj
Imports RenleTro.SerialNumbers
Imports NorthernApex.Windows.Forms
Imports RenleTro.OneWire
Imports RenleTro.DateTime
Imports System.ComponentModel
Imports RenleTro.RFID.EPCglobal
Imports CabineTRACK.DorreLio.TagStructure
Imports DorreLio.Errors
Imports General = RenleTro.General

Partial Public Class FrmOptions
    Inherits System.Windows.Forms.Form

    Private mCurrentTabPage As TabPage = Nothing
    Private ReadOnly mRFIDControl As LLRPControl = Nothing
    Private ReadOnly mViewOnly As Boolean = False
    Private ReadOnly mKeyboardButton As NorthernApex.OnScreenKeyboardButton = New NorthernApex.OnScreenKeyboardButton
    Private mValidator As FormValidator

    Public Sub New(ByVal ViewOnly As Boolean, ByRef mRFIDCtrl As LLRPControl)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mViewOnly = ViewOnly
        ' Both fields are ReadOnly, so they can be assigned only in this constructor and stay
        ' fixed for the form's life.
        mRFIDControl = mRFIDCtrl
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        'set our version number
        lblVersion.Text = My.Application.Info.Version.ToString

        'disable everything if it is view only
        For Each t As Control In tbcPanels.TabPages
            ' Disabling a tab page also disables every control on it.
            t.Enabled = Not mViewOnly
        Next

        ' Cleared before OptSetPanel runs, so no earlier page counts as current.
        mCurrentTabPage = Nothing

        MenuTableLayoutPanelHighlight(btnGeneral)

        OptSetPanel(btnGeneral)

        'Setting up the form validator
        mValidator = New FormValidator
        AddHandler mValidator.MovingFocusToControl, AddressOf MValidator_MovingFocusToControl

        LoadOptions()
    End Sub

End Class
