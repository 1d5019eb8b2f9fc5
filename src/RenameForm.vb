Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new instance to one detaches its Handles
    ''' procedures from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents _renameButton As System.Windows.Forms.Button
    Friend WithEvents _backButton As System.Windows.Forms.Button
    Friend WithEvents _menuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents _helpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _dataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents _tableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _chooseFolderButton As System.Windows.Forms.Button
    Friend WithEvents _addApkButton As System.Windows.Forms.Button
    Friend WithEvents _contextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _comboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents _dayMessageLabel As System.Windows.Forms.Label
    Friend WithEvents _fromPhoneButton As System.Windows.Forms.Button
    Friend WithEvents _adbWirelessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _previewButton As System.Windows.Forms.Button
    Friend WithEvents _comboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents _historyButton As System.Windows.Forms.Button
    Friend WithEvents _installToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _progressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _addToManualRenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _compareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _localLanguageDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _dataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _varNamesListBox As System.Windows.Forms.ListBox
    Friend WithEvents _optionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exceptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _loadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _preferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _monitoringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _chooseDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _askForOverwriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _logsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _autoStartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _fileExistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _addCustomTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _customTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _replaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _numberNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _addFromSubFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _editPatternsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _goToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _compareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _searchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _backupRestoreToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _installUninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _dragRenameLabel As System.Windows.Forms.Label
    Friend WithEvents _removeFromVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _apkOldNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _apkNewNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _apkPreviewColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _replaceSpacesWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _replaceSpaceTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _autoScrollToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _zipFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeZipFileAfterSuccessfulExtractToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _autoExtractZipFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _overwriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _excludesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _excludeToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _excludeDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _extractWithFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _excludeDescriptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _selectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _selectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _keepToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clearToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _moveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _moveToDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _excludeSize As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _excludeSizeDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _removeStringsFromVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The form creates this process object itself, but it is not added to _components, so the
    ''' Dispose below does not release it.
    ''' </summary>
    Private _adbProcess As New Process
    ''' <summary>
    ''' This and _adbOutput stay Nothing until they are assigned, so any code that reads or writes
    ''' through them must run after that assignment.
    ''' </summary>
    Dim _adbInput As StreamWriter
    Dim _adbOutput As StreamReader
    Dim _logTextBox As New TextBox
    Dim _currentStatus As String

    ''' <summary>
    ''' Both counters start at zero with each new form and are not reset by anything shown here.
    ''' </summary>
    Dim _processedCount As Integer
    Dim _renamedCount As Integer
    Private _cancelRequested As Boolean

    'CLASS VARIABLES
    Private _manualLabels As New List(Of String)

    'DELEGATES
    Private _updateStatusHandler As UpdateStatusDelegate = New UpdateStatusDelegate(AddressOf UpdateStatus)
    ''' <summary>
    ''' Field initializers run before the constructor body, so both delegates already exist before
    ''' InitializeComponent runs and before either background worker can be started.
    ''' </summary>
    Private _updateDataGridHandler As UpdateDataGridDelegate = New UpdateDataGridDelegate(AddressOf UpdateDataGrid)

    ''' <summary>
    ''' InitializeComponent must come first. Every WithEvents control above is Nothing until it
    ''' runs, and assigning each one is what attaches its Handles procedures.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be finalized, so the container is only touched on an explicit
            ' Dispose. The container stays Nothing if no non-visual components were added to it.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This runs in Finally so that the base form still releases its handle and child
            ' controls even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
