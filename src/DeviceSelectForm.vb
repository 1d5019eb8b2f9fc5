' Dialog that lets the user choose one device from DeviceGrid, whose first column shows a friendly
' name while its tooltip holds the serial. Load first optionally relabels controls from a
' per-language XML file. It then overlays saved friendly names parsed from My.Settings.deviceName
' and selects the first row. OK copies the chosen serial and name into DeviceClass, saves renamed
' rows back to the same setting and tags the form "Ok" before closing. FormClosing reads that tag
' to decide whether the whole application closes.
Imports System.Xml
Imports System.Xml.Serialization
Public Class DeviceSelectForm
    Private Sub DeviceSelectForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only okBTN sets Tag to "Ok", so any other way of closing this dialog, such as the
        ' title-bar X, also closes StartForm.
        If Not Me.Tag = "Ok" Then
            My.Forms.StartForm.Close()
        End If
    End Sub
    ''' <summary>
    ''' Holds one serial and friendly-name pair parsed from the saved setting during Load.
    ''' </summary>
    Structure device
        Dim serial As String
        Dim name As String
    End Structure
    Private Sub DeviceSelectForm_load(sender As Object, e As EventArgs) Handles Me.Load
        Dim xmlLanguageGuide As New XmlDocument
        ' The first two characters of the Windows directory give the system drive, for example
        ' "C:" from "C:\Windows", so the language file is looked for under that drive's
        ' ProgramData folder.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            ' A failed load is swallowed. Every later lookup then throws inside its own Try, and
            ' each text keeps its designer value.
            Try
                xmlLanguageGuide.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language.ToString & ".xml")
            Catch ex As Exception
            End Try
            For Each ctrl As Control In Me.Controls
                If ctrl.GetType = GetType(TableLayoutPanel) Then
                    For Each chCtrl As Control In ctrl.Controls
                        Try
                            ' Translations are looked up as root element, then a child named after
                            ' this form, then a child named after the control. A missing node
                            ' throws and leaves the text unchanged.
                            chCtrl.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(chCtrl.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                Else
                    If ctrl.GetType = GetType(MenuStrip) Then
                        ' Walks up to three levels of the main menu, skipping ToolStripTextBox
                        ' entries, which cannot be cast to ToolStripMenuItem.
                        For i As Int32 = 0 To MainMenuStrip.Items.Count - 1
                            If Not MainMenuStrip.Items.Item(i).GetType = GetType(ToolStripTextBox) Then
                                Dim localStripItem As ToolStripMenuItem = CType(MainMenuStrip.Items.Item(i), ToolStripMenuItem)
                                Try
                                    localStripItem.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(localStripItem.Name).InnerText
                                Catch ex As Exception
                                End Try
                                For ii As Int32 = 0 To localStripItem.DropDownItems.Count - 1
                                    If Not localStripItem.DropDownItems(ii).GetType = GetType(ToolStripTextBox) Then
                                        Dim localSubStripItem As ToolStripMenuItem = CType(localStripItem.DropDownItems(ii), ToolStripMenuItem)
                                        Try
                                            localSubStripItem.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(localSubStripItem.Name).InnerText
                                        Catch ex As Exception
                                        End Try
                                        For Each ddStrip As ToolStripMenuItem In localSubStripItem.DropDownItems
                                            Try
                                                ddStrip.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(ddStrip.Name).InnerText
                                            Catch ex As Exception
                                            End Try
                                            For iii As Int32 = 0 To ddStrip.DropDownItems.Count - 1
                                                If Not ddStrip.DropDownItems(iii).GetType = GetType(ToolStripTextBox) Then
                                                    Dim localSubSubStripItem As ToolStripMenuItem = CType(ddStrip.DropDownItems(iii), ToolStripMenuItem)
                                                    Try
                                                        localSubSubStripItem.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(localSubSubStripItem.Name).InnerText
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Next
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    Else
                        Try
                            ctrl.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(ctrl.Name).InnerText
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
            For i As Int32 = 0 To VarNames.Items.Count - 1
                Try
                    ' The row is added before the lookup, so a missing translation still leaves a
                    ' row holding the key with an empty second cell. For example, item "x" becomes
                    ' ("x", translated text) when found, or ("x", nothing) when not.
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(i).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(VarNames.Items(i)).InnerText
                Catch ex As Exception
                End Try
            Next
            For i As Int32 = 0 To DeviceGrid.Columns.Count - 1
                Try
                    DeviceGrid.Columns(i).HeaderText = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item(DeviceGrid.Columns(i).Name).InnerText
                Catch ex As Exception
                End Try
            Next
            Try
                ' The window title comes from a "FormTitle" element rather than a control name.
                Me.Text = xmlLanguageGuide.DocumentElement.Item(Me.Name).Item("FormTitle").InnerText
            Catch ex As Exception
            End Try
        End If
        Me.Focus()
        'my.settings.deviceName is "SERIAL\NAME|SERIAL2\NAME2|....."
        Dim savedDevices As New List(Of device)
        If Not IsNothing(My.Settings.deviceName) Then
            Dim savedDevicesSplitted As String() = My.Settings.deviceName.Split("|")
            If savedDevicesSplitted.Length >= 1 Then
                For i As Int32 = 0 To savedDevicesSplitted.Length - 1
                    ' Split leaves an empty last entry after the trailing "|", and entries without
                    ' a backslash, such as that one, are skipped. For example, "A1\Phone|" yields
                    ' one pair, (A1, Phone).
                    If savedDevicesSplitted(i).Contains("\") Then
                        ' Only the first two backslash-separated parts are used. CellEndEdit
                        ' strips backslashes from names, so a saved entry normally has exactly
                        ' one.
                        Dim sd As String() = savedDevicesSplitted(i).Split("\")
                        Dim d As device
                        d.serial = sd(0)
                        d.name = sd(1)
                        savedDevices.Add(d)
                    End If
                Next
            End If
            For Each row As DataGridViewRow In DeviceGrid.Rows
                ' Rows are matched to saved pairs by the serial in the cell tooltip. The first
                ' match's name replaces the displayed value, and rows without a match keep their
                ' current text.
                Dim [select] = From D In savedDevices Where D.serial = row.Cells(0).ToolTipText Select D
                If [select].Any Then
                    row.Cells(0).Value = [select].First.name
                End If
            Next
        End If
        If DeviceGrid.Rows.Count > 0 Then
            DeviceGrid.ClearSelection()
            DeviceGrid.Rows(0).Selected = True
        End If
    End Sub

    Private Sub okBTN_Click(sender As Object, e As EventArgs) Handles okBTN.Click
        If DeviceGrid.SelectedRows.Count > 0 Then
            ' The selected row's tooltip supplies the serial, and its visible value supplies the
            ' possibly renamed name.
            DeviceClass.deviceSerial = DeviceGrid.SelectedRows(0).Cells(0).ToolTipText
            DeviceClass.deviceName = DeviceGrid.SelectedRows(0).Cells(0).Value
        End If
        ' Shown names that differ from the serial are kept as "SERIAL\NAME|..." for the next Load.
        Dim names As String = Nothing
        For Each row As DataGridViewRow In DeviceGrid.Rows
            ' A row counts as renamed when its value differs from its serial. For example, rows
            ' (A1 shown as "Phone") and (B2 shown as "B2") produce "A1\Phone|".
            If row.Cells(0).Value <> row.Cells(0).ToolTipText Then names &= row.Cells(0).ToolTipText & "\" & row.Cells(0).Value & "|"
        Next
        ' When no row is renamed, the existing setting is left as it was rather than overwritten.
        If names <> Nothing Then My.Settings.deviceName = names
        Me.Tag = "Ok"
        Me.Close()
    End Sub
    Private Sub DeviceGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DeviceGrid.CellContentClick

    End Sub

    Private Sub DeviceGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DeviceGrid.CellEndEdit
        ' Removes "|", "\" and "/" from the edited value so it cannot break the "SERIAL\NAME|"
        ' format parsed in Load. For example, "my|ph\one" becomes "myphone".
        Dim result As String = DeviceGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString.Replace("|", "")
        result = result.Replace("\", "")
        result = result.Replace("/", "")
        DeviceGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = result
    End Sub
End Class
