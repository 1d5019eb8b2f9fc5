' Partial designer half of a Windows Forms form that holds per-instance state: fixed file and
' folder paths on the system drive, counters and toggle flags, and delegates bound to the form's
' own update methods. Disposal releases the designer components before the base form cleans up.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports system.io.path
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BackupForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Mid(Environ("Windir"), 1, 2) keeps the first two characters of the Windows directory, so
    ''' "C:\Windows" yields "C:" and all three paths land on the system drive.
    ''' </summary>
    Dim extractStore As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Temp"
    Dim _backupTempFilePath As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp1.apk"
    Dim _backupTempPath As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\tempXML.xml"
    Dim TotalCount As Integer
    Dim _processedCount As Integer
    Dim _cancelRequested As Boolean
    Dim _adbSelectAllToggle As Boolean
    Dim _apkSelectAllToggle As Boolean
    Dim _dateSortAscending As Boolean
    Dim _applyToAll As Boolean
    Dim _hiddenTextBox As New TextBox
    Private _dataErrorHandler As DataGridViewDataErrorEventHandler

#Region "Delegating Definitions"

    ''' <summary>
    ''' Each delegate is created with the instance and bound to the matching method of this form.
    ''' </summary>
    Dim _statusUpdater As New UpdateStatusDelegate(AddressOf UpdateStatus)
    Dim _dataGridUpdater As New UpdateDataGridDelegate(AddressOf UpdateDataGrid)
    Dim _connectionUpdater As New UpdateConnectionDelegate(AddressOf UpdateConnection)
    Dim _rootUpdater As New UpdateRootDelegate(AddressOf UpdateRoot)
    Dim _checkBoxUpdater As New UpdateCheckBoxDelegate(AddressOf UpdateCheckBox)
    Dim _buttonEnabler As New ButtonEnableDelegate(AddressOf ButtonEnable)
    Dim _formDisplayer As New ShowFormDDelegate(AddressOf ShowFormD)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True) and only
            ' if the container was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
