' Partial Windows Forms class that builds its controls on construction and releases its component
' container on disposal. It also holds the form's working state: Excel interop objects, an empty
' DataTable, two access flags defaulting to False, sender credential strings and a GsmComm
' connection object created with the form.
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.ControlChars
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmElmeVex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB runs the field initializers, such as comm, ExcelDT and EventHand, before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and the Nothing check
            ' covers forms without container components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dtpSchDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkSchedule As System.Windows.Forms.CheckBox
    Friend WithEvents Mobile As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAnniView As System.Windows.Forms.Button
    Friend WithEvents BtnBirthDayview As System.Windows.Forms.Button
    Friend WithEvents BtndobSms As System.Windows.Forms.Button
    Friend WithEvents chkLongMessage As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These Excel interop references stay held for the form's lifetime once they are assigned.
    ''' </summary>
    Private objExcel As Excel.Application
    Private objWorkBook As Excel.Workbook
    Private objSheet As Excel.Worksheet
    Private objWorkSheets As Excel.Worksheet
    Private ExcelSheetName As String = ""
    Public EventHand As New EventHandler
    Private MobileAccess As Boolean = False
    Private WapAccess As Boolean = False
    Private WapUserid As String
    Private wapPassword As String
    Private Senderid As String
    ''' <summary>
    ''' The GsmComm object is created when the form is constructed, not when it is first used.
    ''' </summary>
    Dim comm As New GsmComm.GsmCommunication.GsmCommMain
    ''' <summary>
    ''' ExcelDT starts with no columns or rows.
    ''' </summary>
    Private ExcelDT As New DataTable

End Class
