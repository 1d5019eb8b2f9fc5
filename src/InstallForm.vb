' Designer half of a partial Windows Forms class: it declares the form's shared state fields,
' delegates bound to the form's own update methods, the component container with its disposal, and
' the menu items and background worker wired through WithEvents. Field initialisers, including the
' delegates, run before the constructor body calls InitializeComponent.
Imports Ionic.Zip
Imports System.Threading
Imports System.ComponentModel
Imports Microsoft.Win32

Imports System.Resources
Imports ApkOrganize.DeviceClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    Dim _outputTextBox As New System.Windows.Forms.TextBox
    Dim _elapsedSeconds As Integer
    Dim _pendingPackages As List(Of String)
    Dim _stopRequested As Boolean
    Dim _isBusy As Boolean
    Dim _selectedCount As Integer
    Dim _attemptCount As Integer

    Private _logEntries As List(Of String) = New List(Of String)
    Dim _connectedDevice As String = Nothing
    Dim _deviceName As String = Nothing
    Dim _searchText As String = Nothing
    Dim _lastResult As String = Nothing

    Dim _statusUpdater As New UpdateStatusDelegate(AddressOf UpdateStatus)
    Dim _dataGridUpdater As New UpdateDataGridDelegate(AddressOf UpdateDataGrid)
    Dim _updateConnectionHandler As New UpdateConnectionDelegate(AddressOf UpdateConnection)
    Dim _buttonEnableDelegate As New ButtonEnableDelegate(AddressOf ButtonEnable)
    Dim _appInfoShower As New ShowFormDDelegate(AddressOf ShowFormD)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the components throws, so the
        ' base form's resources are still released.
        Try
            ' Components are disposed only on an explicit Dispose (disposing True); a form with no
            ' designer components leaves the field Nothing, hence the check.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these items, and assigning a new object to a field
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents JustWhenRunningInBackgroundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaunchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ADBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ADBWirelessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KillADBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowOnPhoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoLoader As System.ComponentModel.BackgroundWorker

End Class
