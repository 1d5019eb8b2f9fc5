Imports System.Threading
Imports System.Runtime.InteropServices
Imports system.io.path
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BackupForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, handlers declared with Handles follow whatever instance the field holds.
    ''' Assigning a new worker unhooks the old one's events, and setting the field to Nothing stops
    ''' all of them.
    ''' </summary>
    Friend WithEvents _backupWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _restoreWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _contextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _backupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _restoreMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _openMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportApkMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _autoConnectWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _dayMessageLabel As System.Windows.Forms.Label
    Friend WithEvents _actionButton As System.Windows.Forms.Button
    Friend WithEvents _infoLabel As System.Windows.Forms.Label
    Friend WithEvents _backupButton As System.Windows.Forms.Button
    Friend WithEvents _restoreButton As System.Windows.Forms.Button
    Friend WithEvents _packageGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _dayScrollTimer As System.Windows.Forms.Timer
    Friend WithEvents _statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents _showOnlyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _installedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _existMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rootAutoWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _doForAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _backupRestoreTimer As System.Windows.Forms.Timer
    Friend WithEvents _varNamesListBox As System.Windows.Forms.ListBox
    Friend WithEvents _nameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _secondTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _menuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents _helpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _packagesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _getPackagesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fromDeviceLabelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fromDirectoryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _replaceManualNameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _optionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showLogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolbarTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _exportWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _uninstallMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportListMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showDetailsAtEndMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _goToMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _renameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _compareMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _searchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _installUninstallMenuItem As ToolStripMenuItem
    Friend WithEvents _dateDescendingMenuItem As ToolStripMenuItem
    Friend WithEvents _dateAscendingMenuItem As ToolStripMenuItem
    Friend WithEvents _rootStatusLabel As ToolStripStatusLabel
    Friend WithEvents _backupDirectoryMenuItem As ToolStripMenuItem
    Friend WithEvents _chooseMenuItem As ToolStripMenuItem
    Friend WithEvents _adbMenuItem As ToolStripMenuItem
    Friend WithEvents _adbRootMenuItem As ToolStripMenuItem
    Friend WithEvents _runMenuItem As ToolStripMenuItem
    Friend WithEvents _autoMenuItem As ToolStripMenuItem
    Friend WithEvents _adbWirelessMenuItem As ToolStripMenuItem
    Friend WithEvents _autoScrollMenuItem As ToolStripMenuItem
    Friend WithEvents _selectedMenuItem As ToolStripMenuItem
    Friend WithEvents _selectAllMenuItem As ToolStripMenuItem
    Friend WithEvents _keepMenuItem As ToolStripMenuItem
    Friend WithEvents _clearMenuItem As ToolStripMenuItem
    Friend WithEvents _moveToTopMenuItem As ToolStripMenuItem
    Friend WithEvents _moveToDownMenuItem As ToolStripMenuItem
    Friend WithEvents _clearAllMenuItem As ToolStripMenuItem
    Friend WithEvents _popupWindowMenuItem As ToolStripMenuItem
    Friend WithEvents _notificationMenuItem As ToolStripMenuItem
    Friend WithEvents _notifTimeBox As ToolStripTextBox
    Friend WithEvents _offMenuItem As ToolStripMenuItem
    Friend WithEvents _textColorMenuItem As ToolStripMenuItem
    Friend WithEvents _backgroundColorMenuItem As ToolStripMenuItem
    Friend WithEvents _notifOpacityMenuItem As ToolStripMenuItem
    Friend WithEvents _notiOpacityTextBox As ToolStripTextBox
    Friend WithEvents _fontSizeMenuItem As ToolStripMenuItem
    Friend WithEvents _notifTextSizeBox As ToolStripTextBox
    Friend WithEvents _killAdbMenuItem As ToolStripMenuItem
    Friend WithEvents _skipLibFolderMenuItem As ToolStripMenuItem
    Friend WithEvents _skipCacheFolderMenuItem As ToolStripMenuItem
    Friend WithEvents _pckgNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents _dateTimeColumn As DataGridViewTextBoxColumn
    Friend WithEvents _bckStatusColumn As DataGridViewTextBoxColumn
    Friend WithEvents _appCheckColumn As DataGridViewCheckBoxColumn
    Friend WithEvents _dataCheckColumn As DataGridViewCheckBoxColumn
    Friend WithEvents _installDateColumn As DataGridViewTextBoxColumn
    Friend WithEvents _dateSortColumn As DataGridViewTextBoxColumn
    Friend WithEvents _versionMenuItem As ToolStripMenuItem
    Friend WithEvents _onlySharedPreferencesMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Only the first two characters of the Windows directory are kept, which is its drive, so
    ''' "C:\Windows" gives "C:" and this path becomes "C:\ProgramData\...\Temp". The tool's data
    ''' therefore sits on the system drive whatever the current directory is. If Windir is not set,
    ''' Environ returns an empty string and the path starts at the root of the current drive.
    ''' </summary>
    Dim extractStore As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\Fabrikam\apkOrganize\Temp"
    ''' <summary>
    ''' Uses the same drive prefix as the extract folder, so this temporary APK and the folder are
    ''' always on one drive.
    ''' </summary>
    Dim _backupTempFilePath As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\Fabrikam\apkOrganize\temp1.apk"
    ''' <summary>
    ''' Uses the same drive prefix as the other temporary paths. Nothing here creates the folder, so
    ''' it has to exist before the first write.
    ''' </summary>
    Dim _backupTempPath As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\Fabrikam\apkOrganize\tempXML.xml"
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
    ''' These delegates are built in field initializers, which run before the constructor body. Each
    ''' form instance binds them once to its own methods, before InitializeComponent creates any
    ''' control.
    ''' </summary>
    Dim _statusUpdater As New UpdateStatusDelegate(AddressOf UpdateStatus)
    Dim _dataGridUpdater As New UpdateDataGridDelegate(AddressOf UpdateDataGrid)
    Dim _connectionUpdater As New UpdateConnectionDelegate(AddressOf UpdateConnection)
    Dim _rootUpdater As New UpdateRootDelegate(AddressOf UpdateRoot)
    Dim _checkBoxUpdater As New UpdateCheckBoxDelegate(AddressOf UpdateCheckBox)
    Dim _buttonEnabler As New ButtonEnableDelegate(AddressOf ButtonEnable)
    Dim _formDisplayer As New ShowFormDDelegate(AddressOf ShowFormD)

#End Region

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent runs, so no other code in the
    ''' constructor may touch a control before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose. When called from the
            ' finalizer, disposing is False and the container may already be finalized, so it must
            ' not be touched.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form still releases its window handle and controls
            ' even if disposing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
