' Declares the options form's controls for per-antenna reader settings and defines how the form is
' disposed. Each of eight antennas has an enable check box, a power text box, a
' receive-sensitivity text box and labels. Antennas one to four sit on one tab page and antennas
' five to eight on another, and both pages belong to a single tab control. A separate text box
' holds a duplicate-tag report timer value. Dispose releases the components container and then
' hands off to the base form.
Imports DorreLio.RFID
Imports NorthernApex
Imports NorthernApex.DorreLio.Antennas
Imports NorthernApex.Windows.Forms
Imports NorthernApex.RFID.Impinj
Imports System.ComponentModel
Imports Westwind.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's cleanup still runs if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit dispose, not from a finalizer, and it
            ' is skipped when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs last so the base form tears down its handle and child controls after the
            ' container is gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and Friend
    ''' access lets other code in the assembly read the entered values.
    ''' </summary>
    Friend WithEvents txtDupTagReportTimer As TextBox
    ''' <summary>
    ''' The antenna settings are split across this control's two pages, four antennas to a page.
    ''' </summary>
    Friend WithEvents tabAntenna As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabOneToFour As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cbEnableAnt4 As CheckBox
    Friend WithEvents lblAntenna1 As Label
    Friend WithEvents cbEnableAnt3 As CheckBox
    Friend WithEvents lblAnt1RG900PowerUoM As Label
    Friend WithEvents cbEnableAnt2 As CheckBox
    ''' <summary>
    ''' Each antenna's controls follow one naming pattern with the antenna number embedded, so
    ''' antenna N uses cbEnableAntN, txtAntNRFIDPower and txtAntNRxSensitivity.
    ''' </summary>
    Friend WithEvents txtAnt1RFIDPower As TextBox
    Friend WithEvents cbEnableAnt1 As CheckBox
    Friend WithEvents lblPowerTitle As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtAnt1RxSensitivity As TextBox
    Friend WithEvents txtAnt4RxSensitivity As TextBox
    Friend WithEvents lblAnt2RG900PowerUoM As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents txtAnt2RFIDPower As TextBox
    Friend WithEvents lblAntenna4 As Label
    Friend WithEvents lblSensitivityTitle As Label
    Friend WithEvents txtAnt4RFIDPower As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents lblAnt4RG900PowerUoM As Label
    Friend WithEvents txtAnt2RxSensitivity As TextBox
    Friend WithEvents txtAnt3RxSensitivity As TextBox
    Friend WithEvents lblAntenna2 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lblAnt3RG900PowerUoM As Label
    Friend WithEvents lblAntenna3 As Label
    Friend WithEvents txtAnt3RFIDPower As TextBox
    ''' <summary>
    ''' This second page repeats the first page's layout for antennas five through eight.
    ''' </summary>
    Friend WithEvents tabFiveToEight As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cbEnableAnt8 As CheckBox
    Friend WithEvents lblAntenna5 As Label
    Friend WithEvents cbEnableAnt7 As CheckBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cbEnableAnt6 As CheckBox
    Friend WithEvents txtAnt5RFIDPower As TextBox
    Friend WithEvents cbEnableAnt5 As CheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents txtAnt5RxSensitivity As TextBox
    Friend WithEvents txtAnt8RxSensitivity As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtAnt6RFIDPower As TextBox
    Friend WithEvents lblAntenna8 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtAnt8RFIDPower As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtAnt6RxSensitivity As TextBox
    Friend WithEvents txtAnt7RxSensitivity As TextBox
    Friend WithEvents lblAntenna6 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents lblAntenna7 As Label
    Friend WithEvents txtAnt7RFIDPower As TextBox

End Class
