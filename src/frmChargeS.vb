' Declares one part of a Windows Forms form class: the controls the form exposes, and class-level
' fields that keep working state between calls, such as the parts of a single message, two saved
' numbers and scratch strings. The controls use WithEvents, so any method of the class with a
' Handles clause receives their events. No logic appears here, so every field starts at its
' default value: Nothing for strings, tables and objects, and zero for integers.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Threading
Imports System.Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChargeS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not just this form.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RBE As System.Windows.Forms.RadioButton
    Friend WithEvents RBV As System.Windows.Forms.RadioButton
    Friend WithEvents RBM As System.Windows.Forms.RadioButton
    Friend WithEvents btnEmon15 As System.Windows.Forms.Button
    Friend WithEvents btnEmon4 As System.Windows.Forms.Button
    Friend WithEvents btnEmon2 As System.Windows.Forms.Button
    Friend WithEvents btnEmon10 As System.Windows.Forms.Button
    Friend WithEvents btnEmon5 As System.Windows.Forms.Button
    Friend WithEvents btnEmon3 As System.Windows.Forms.Button
    Friend WithEvents btnAddNumber As System.Windows.Forms.Button
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblClientName As System.Windows.Forms.Label
    Friend WithEvents txtEmony As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Prev As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrevMony As System.Windows.Forms.TextBox
    Friend WithEvents btnOKPrev As System.Windows.Forms.Button
    Friend WithEvents txtNumPrev As System.Windows.Forms.TextBox
    Friend WithEvents btnSmsE As System.Windows.Forms.Button
    Friend WithEvents btnSmsV As System.Windows.Forms.Button
    Friend WithEvents btnSmsM As System.Windows.Forms.Button
    Friend WithEvents btnImpSms As System.Windows.Forms.Button
    ''' <summary>
    ''' This Windows Forms timer raises Tick on the UI thread, so a Tick handler can update the
    ''' controls directly, without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnNO As System.Windows.Forms.Button
    Friend WithEvents btn3GM As System.Windows.Forms.Button
    Friend WithEvents btn3GV As System.Windows.Forms.Button
    Friend WithEvents btn3GE As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents txtControl As System.Windows.Forms.TextBox
    Friend WithEvents GbEts As System.Windows.Forms.GroupBox
    Friend WithEvents RB03 As System.Windows.Forms.RadioButton
    Friend WithEvents RB02 As System.Windows.Forms.RadioButton
    Friend WithEvents RB01 As System.Windows.Forms.RadioButton

   ''' <summary>
   ''' At class level, Dim makes a field Private, and its value lasts as long as the form instance
   ''' does.
   ''' </summary>
   Dim EtempV1 As String
   Dim EtempV2 As String
   Dim EtempV3 As String
   Dim objDataSHN As CData

   ''' <summary>
   ''' Both tables stay Nothing until something assigns them, so they must be assigned before rows
   ''' or columns are read.
   ''' </summary>
   Dim objDataTabletemp As DataTable
   Dim objDataBook As DataTable


   ''' <summary>
   ''' These counters start at zero whenever a new form instance is created.
   ''' </summary>
   Dim CurrIndex As Integer
   Dim ReadSmsCount As Integer
   Dim CancelCharge As Integer
   ''' <summary>
   ''' Each of these is a single scalar field, so together they hold the parts of only one message
   ''' at a time.
   ''' </summary>
   Dim msgIndex As Integer 'the index of message
   Dim msgStat As String ' Status of message
   Dim msgSentNum As String 'Number of Cell of message 
   Dim msgSentD As String  'Date of message
   Dim msgSentT As String  'Time of message
   Dim msgSrng As String 'Body of message
   Dim OldNumber1 As String
   Dim OldNumber2 As String
   Dim Tempstr As String

End Class
