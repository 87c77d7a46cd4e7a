' Declares part of a Windows form whose constructor builds its controls through
' InitializeComponent, and whose Dispose releases the designer's component container before the
' base form is disposed. Alongside the labels, buttons, timer and text box, it holds plain fields
' for counters, data tables and the parts of a message.
Imports System.Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCharge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents controls stay Nothing until it
    ''' creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose itself even if disposing the components
        ' throws.
        Try
            ' The components are disposed only on an explicit Dispose call. During finalization,
            ' disposing is False and managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblRet01 As System.Windows.Forms.Label
    Friend WithEvents btnRet01 As System.Windows.Forms.Button
    Friend WithEvents btnRepSms As System.Windows.Forms.Button
    Friend WithEvents btnRepChargs As System.Windows.Forms.Button
    Friend WithEvents btnDelConfAll As System.Windows.Forms.Button
    Friend WithEvents btnDelAll As System.Windows.Forms.Button
    Friend WithEvents lblSheft As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnDellWanted As System.Windows.Forms.Button
    Friend WithEvents btn3GE As System.Windows.Forms.Button
    Friend WithEvents btn3GV As System.Windows.Forms.Button
    Friend WithEvents btn3GM As System.Windows.Forms.Button
    Friend WithEvents txtControl As System.Windows.Forms.TextBox

#Region "Ports init"
#Region "Commands ports readMe"
    Dim EtempV1 As String
    Dim EtempV2 As String
    Dim EtempV3 As String

#End Region

#Region "Kid code"
    'Declation
    Dim objDataSHN As CData
    Dim objDataTabletemp As DataTable
    Dim objDataBook As DataTable
    Dim CurrIndex As Integer
    Dim ReadSmsCount As Integer
    Dim CancelCharge As Integer
    'sms ittems
    Dim msgIndex As Integer
    Dim msgStat As String
    Dim msgSentNum As String
    Dim msgSentD As String
    Dim msgSentT As String
    Dim msgSrng As String
    'Save old to not charge agine the two last number in db
    Dim OldNumber1 As String
    Dim OldNumber2 As String
#End Region
#End Region


End Class
