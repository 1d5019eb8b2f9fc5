' Partial half of a Windows Forms form that holds its designer-declared grid columns and menu
' items, builds its controls in the constructor and releases its component container on disposal.
' It also keeps per-instance state: a cancellation flag, a processed-item counter, a ListBox
' created with the form, and four delegates bound to this form's message, status-bar, progress and
' grid-update methods.
Imports System.Threading
Imports System.Xml.XPath
Imports System.Security.AccessControl
Imports System.Windows.Forms
Imports Ionic.Zip
Imports System.ComponentModel


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CompareForm
    Inherits Form

    Private _components As System.ComponentModel.IContainer
    Friend WithEvents NewFiles As DataGridViewTextBoxColumn
    Friend WithEvents OldFiles As DataGridViewTextBoxColumn
    Friend WithEvents Caretgory As DataGridViewTextBoxColumn
    Friend WithEvents AutoCheckAfterScanToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SelectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SeletAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents MoveToTopToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveToDownToolStripMenuItem As ToolStripMenuItem

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Form disposal still runs even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not during finalization.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private _cancelRequested As Boolean

    Private _processedCount As Integer

    Private _fileNameList As New ListBox

    ''' <summary>
    ''' Each delegate is created once per form instance and targets that same instance's method.
    ''' </summary>
    Private _okMessageCallback As New OkmessageDelegate(AddressOf ShowMessage)
    Private _statusCallback As New UpdateStatusDelegate(AddressOf UpdateStatusBar)
    Private _progressCallback As New UpdateProgressDelegate(AddressOf UpdateStatus)
    Private _dataGridCallback As New UpdateDataGridDelegate(AddressOf UpdateDataGrid)
End Class
