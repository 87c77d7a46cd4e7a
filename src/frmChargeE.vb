' Declares the charging form's controls and its per-instance working state, builds those controls
' in the constructor, and tears them down on disposal. The control fields stay Nothing until the
' constructor's InitializeComponent call creates them, so any code that touches them must run
' after construction. Dispose releases the designer's component container before the base form
' cleans up its own resources.
Imports System.IO.Ports
Imports System.Management
Imports System.Data.SqlClient
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChargeE
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls' events through Handles clauses, and
    ''' reassigning a field moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents chkReadME As System.Windows.Forms.CheckBox
    Friend WithEvents chkE As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfoRet As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblCSMony As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblCSNum As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ConfNums As System.Windows.Forms.DataGridView
    Friend WithEvents btnValueE As System.Windows.Forms.Button
    Friend WithEvents btnCkBalance As System.Windows.Forms.Button
    Friend WithEvents PE As System.Windows.Forms.ProgressBar
    Friend WithEvents PV As System.Windows.Forms.ProgressBar
    Friend WithEvents PM As System.Windows.Forms.ProgressBar
    Friend WithEvents lblE As System.Windows.Forms.Label
    Friend WithEvents lblV As System.Windows.Forms.Label
    Friend WithEvents lblM As System.Windows.Forms.Label
    Friend WithEvents lbleLogo As System.Windows.Forms.Label
    Friend WithEvents lblvLogo As System.Windows.Forms.Label
    Friend WithEvents lblmLogo As System.Windows.Forms.Label
    Friend WithEvents btnReadNums As System.Windows.Forms.Button
    Friend WithEvents btnOKCharge As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnNO As System.Windows.Forms.Button
    Friend WithEvents btn3GM As System.Windows.Forms.Button
    Friend WithEvents btn3GV As System.Windows.Forms.Button
    Friend WithEvents btn3GE As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents txtControl As System.Windows.Forms.TextBox

    ''' <summary>
    ''' In VB.NET all three names take the trailing As String type, and each starts as Nothing.
    ''' </summary>
    Dim EtempV1, EtempV2, EtempV3 As String
    Dim objDataSHN As CData
    Dim objDataTabletemp As DataTable
    Dim objDataBook As DataTable
    ''' <summary>
    ''' Integer fields start at 0 and the string fields below start at Nothing until something
    ''' assigns them.
    ''' </summary>
    Dim CurrIndex As Int32
    Dim ReadSmsCount As Int32
    Dim CancelCharge As Int32

    Dim msgIndex As Integer
    Dim msgStat As String
    Dim msgSentNum As String
    Dim msgSentD As String
    Dim msgSentT As String
    Dim msgSrng As String
    Dim OldNumber1 As String
    Dim OldNumber2 As String
    Dim Tempstr As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone. The components field stays Nothing if no designer component needed a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
