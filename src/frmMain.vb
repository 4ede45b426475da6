' A Windows Forms main window that declares its working state: pallet ID validation, item records
' and counts, and printer, shift, tag and host controls. It also holds message-box settings,
' builds its controls on construction and releases its component container on dispose.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.XPath
Imports System.Collections.Generic
Imports System.IO.Ports
Imports RenleTro.CabineTRACK
Imports System.Windows.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

#Region "Declarations"

    ''' <summary>
    ''' Anchored pattern that must match the whole string: one of W, X, T or P, then 7 to 12 digits.
    ''' "W1234567" matches; "W123456" has too few digits.
    ''' </summary>
    Const _palletIdPattern As String = "^[WXTP][0-9]{7,12}$"

    Dim _formValidator2 As RenleTro.Windows.Forms.FormValidator
    Dim _llrpControl As LLRPControl
    Dim _itemRecords2 As SortedDictionary(Of String, Lordezo.RFIDItemBaseRecord)
    Dim _itemRecords As New SortedList(Of String, ItemRecord)

    Dim _palletGroup As PalletGroup
    Dim _itemCounts As New SortedList(Of String, Integer)
    Dim _hostControl As Lordezo.HostControl

    Dim _formValidator As RenleTro.Windows.Forms.FormValidator

    ' Printer Instance Variables
    Dim _printerControl As PrinterControl
    Dim _shiftManager As ShiftManager
    Dim _tagManager As TagManager

    Dim _currentPrintRun As PrintRun
    ''' <summary>
    ''' Field initializers like this run before InitializeComponent, so the level is read from the
    ''' resource blob once per form instance.
    ''' </summary>
    Dim _printingLevel As PrintingLevel = CType(Holders.ResourceBlob.ReadInt(5032), PrintingLevel)

    Const LevelNone = -1
    Const LevelIdle = 0
    Const LevelActive = 1
    Const LevelWarning = 2
    Const LevelCritical = 3

    ' Message Dialogs
    Dim _pendingMessage As String
    Dim _messageButtons As MessageBoxButtons
    Dim _messageIcon As MessageBoxIcon
    Dim _messageDefaultButton As MessageBoxDefaultButton
    Dim _messageOptions As MessageBoxOptions
    Dim _dialogResult As DialogResult

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' On the finalizer path disposing is False, so managed components are left alone.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
