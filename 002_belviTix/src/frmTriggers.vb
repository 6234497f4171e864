''' <summary>
''' A form for editing the shared HSmodule.Triggers list, shown in a grid, using cascading combos:
''' picking a file lists the distinct class names of HSmodule.Scripts entries whose file name
''' matches, and picking a class lists their method names. Add builds a TriggerData from the combos
''' and text boxes, appends it to the shared list and rebinds the grid. Button1 copies each selected
''' row back into the fields and removes it from the list. Its file, script and method selections
''' must run in that order, because each one repopulates the next combo.
''' </summary>
Public Class frmTriggers
    Private Sub grdTriggers_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTriggers.CellContentClick

    End Sub

    Private Sub TriggerDataBindingSource_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmTriggers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.grdTriggers.DataSource = HSmodule.Triggers

        ' Setting index 0 throws if cboCondition has no items, so the combo must already hold at
        ' least one condition.
        Me.cboCondition.SelectedIndex = 0
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub cboFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFile.SelectedIndexChanged
        Dim strSelectedFile As String
        Dim strCurrentMember As String
        Dim blnIsLoaded As Boolean

        strSelectedFile = Me.cboFile.Items.Item(cboFile.SelectedIndex).ToString.ToUpper

        Me.cboScript.Items.Clear()

        For Each Script As ScriptData In HSmodule.Scripts.Values
            ' Only the file-name part is compared, upper-cased, so "C:\a\Lights.vb" and
            ' "D:\b\lights.VB" both match a selected "LIGHTS.VB".
            strCurrentMember = System.IO.Path.GetFileName(Script.Filename).ToUpper

            If strCurrentMember = strSelectedFile Then
                blnIsLoaded = False

                ' Scripts can hold several entries for one class, one per method, so each class
                ' name is added once; this check is case-sensitive, unlike the file match.
                For Each mem As String In Me.cboScript.Items
                    If mem = Script.ClassName Then
                        blnIsLoaded = True
                        Exit For
                    End If
                Next

                If Not blnIsLoaded Then
                    Me.cboScript.Items.Add(Script.ClassName)
                End If
            End If
        Next

        ' Selecting index 0 raises cboScript_SelectedIndexChanged, which fills cboMethod; when no
        ' script matches, cboMethod is left as it was.
        If Me.cboScript.Items.Count > 0 Then Me.cboScript.SelectedIndex = 0

        Me.cboScript.Refresh()
    End Sub

    Private Sub cboScript_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboScript.SelectedIndexChanged
        Dim strSelectedScript As String
        Dim strCurrentMember As String

        strSelectedScript = Me.cboScript.Items.Item(cboScript.SelectedIndex).ToString.ToUpper

        Me.cboMethod.Items.Clear()

        For Each Script As ScriptData In HSmodule.Scripts.Values
            strCurrentMember = System.IO.Path.GetFileName(Script.ClassName).ToUpper

            ' The class name is compared case-insensitively, and every matching entry adds its
            ' MethodName without a duplicate check.
            If strCurrentMember = strSelectedScript Then
                Me.cboMethod.Items.Add(Script.MethodName)
            End If
        Next

        If Me.cboMethod.Items.Count > 0 Then Me.cboMethod.SelectedIndex = 0

        Me.cboMethod.Refresh()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim NewTrigger As TriggerData

        ' Each combo needs a selection, because an index of -1 would throw here. Typed text leaves
        ' none, and then nothing is added.
        If cboFile.SelectedIndex < 0 Or cboScript.SelectedIndex < 0 Or cboMethod.SelectedIndex < 0 Then Exit Sub
        ' The trigger takes its values in the order device, condition, file, script, method,
        ' parameters, the same column names Button1 reads back.
        NewTrigger = New TriggerData(Me.txtDevice.Text, CStr(Me.cboCondition.Items.Item(cboCondition.SelectedIndex)), _
                                     CStr(Me.cboFile.Items.Item(cboFile.SelectedIndex)), CStr(Me.cboScript.Items.Item(cboScript.SelectedIndex)), _
                                     CStr(Me.cboMethod.Items.Item(cboMethod.SelectedIndex)), Me.txtParms.Text)

        HSmodule.Triggers.Add(NewTrigger)

        ' Assigning the same list object again would leave the grid unchanged, so clearing
        ' DataSource first makes it re-read the list and show the new row.
        Me.grdTriggers.DataSource = Nothing
        Me.grdTriggers.DataSource = HSmodule.Triggers

        Me.grdTriggers.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For Each SelectedRow As DataGridViewRow In Me.grdTriggers.SelectedRows
            Me.txtDevice.Text = SelectedRow.Cells("Device").Value.ToString

            ' Matching is exact and case-sensitive; when no item matches, the combo keeps its
            ' previous selection.
            For i As Integer = 0 To Me.cboCondition.Items.Count - 1
                If Me.cboCondition.Items.Item(i).ToString = SelectedRow.Cells("Condition").Value.ToString Then
                    Me.cboCondition.SelectedIndex = i
                    Exit For
                End If
            Next

            ' File is selected before script, and script before method, because each selection
            ' refills the next combo; in another order the search would run over stale items.
            For j As Integer = 0 To Me.cboFile.Items.Count - 1
                If Me.cboFile.Items.Item(j).ToString = SelectedRow.Cells("File").Value.ToString Then
                    Me.cboFile.SelectedIndex = j
                    Exit For
                End If
            Next

            For k As Integer = 0 To Me.cboScript.Items.Count - 1
                If Me.cboScript.Items.Item(k).ToString = SelectedRow.Cells("Script").Value.ToString Then
                    Me.cboScript.SelectedIndex = k
                    Exit For
                End If
            Next

            For l As Integer = 0 To Me.cboMethod.Items.Count - 1
                If Me.cboMethod.Items.Item(l).ToString = SelectedRow.Cells("Method").Value.ToString Then
                    Me.cboMethod.SelectedIndex = l
                    Exit For
                End If
            Next

            ' With several rows selected, every one is removed, but the fields are left holding
            ' the last row processed.
            Me.txtParms.Text = SelectedRow.Cells("Parms").Value.ToString

            ' The fields are filled first so the removed trigger can be edited and added again
            ' with Add Trigger. The trigger leaves the list itself, and the grid is rebound as in Add.
            HSmodule.Triggers.Remove(CType(SelectedRow.DataBoundItem, TriggerData))
            Me.grdTriggers.DataSource = Nothing
            Me.grdTriggers.DataSource = HSmodule.Triggers

        Next
    End Sub
End Class
