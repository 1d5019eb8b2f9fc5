' Holds the form's shared state: a Process object with writer and reader fields for its input and
' output, counters, a cancel flag and delegates bound to status and grid update methods. Dispose
' releases the designer's component container.
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer


    Private _adbProcess As New Process
    Dim _adbInput As StreamWriter
    Dim _adbOutput As StreamReader
    Dim _logTextBox As New TextBox
    Dim _currentStatus As String

    ''' <summary>
    ''' Both counters start at zero until code sets them.
    ''' </summary>
    Dim _processedCount As Integer
    Dim _renamedCount As Integer
    Private _cancelRequested As Boolean

    'CLASS VARIABLES
    Private _manualLabels As New List(Of String)

    'DELEGATES
    Private _updateStatusHandler As UpdateStatusDelegate = New UpdateStatusDelegate(AddressOf UpdateStatus)
    ''' <summary>
    ''' Field initializers run before the constructor body, so both delegates exist before
    ''' InitializeComponent.
    ''' </summary>
    Private _updateDataGridHandler As UpdateDataGridDelegate = New UpdateDataGridDelegate(AddressOf UpdateDataGrid)

    Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped when disposing is False or no container was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The Finally block makes the base form dispose even if releasing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
