' Holds the designer part of this form: its component container, the disposal that releases it,
' and fields for its controls and two private values.
Imports Un4seen.Bass
Imports LanneLor.frmMain
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form release its own resources even if disposing the
        ' component container throws.
        Try
            ' Components are disposed only on an explicit Dispose call; during finalization
            ' disposing is False, so managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in this class attach to these controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents rbnCleverSign As System.Windows.Forms.RadioButton
    Friend WithEvents tpCleverSign As System.Windows.Forms.TabPage
    Friend WithEvents btnCleverSignWebSite As System.Windows.Forms.Button
    Friend WithEvents cmbRelaysCount As System.Windows.Forms.ComboBox
    Friend WithEvents chkFreeLicence As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lstIpAddresses As ListBox
    Friend WithEvents chkOnJumper As CheckBox
    Friend WithEvents btnPackages As Button
    Friend WithEvents chkIpActiv As System.Windows.Forms.CheckBox

    Private InterfaceLanguage As Byte

    Private LastMessage As String

End Class
