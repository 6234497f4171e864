' Lets the user choose a source file, lists the distinct class names of the scripts from that file
' in a checked list, shows a selected script's lines, and writes the checked scripts out as .vb
' files. On load, a one-shot timer copies the main form's file choice into cboFiles, which refills
' the list, and restores the saved export folder. Script names link HSmodule.Scripts, whose
' entries give each script's Filename and ClassName, to HSmodule.Exports, which gives each class
' name's lines. Exports are logged to the main form and summed up in a message box.
Imports System.IO

Public Class frmScriptExport

    Private Sub frmScriptExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tmrStart.Start()

    End Sub
    Private Sub tmrStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStart.Tick

        ' Stopping first makes the setup below run once only.
        tmrStart.Stop()
        ' The index is copied by position, so it picks the same file only when both combo boxes
        ' list their files in the same order; the change raises cboFiles_SelectedIndexChanged,
        ' which fills the script list.
        cboFiles.SelectedIndex = HSmodule.theMainForm.cboFiles.SelectedIndex
        txtExportDirectory.Text = My.Settings.ExportDirectory

    End Sub

    Private Sub clbScripts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbScripts.SelectedIndexChanged
        ' Clearing the list for another file leaves no selection.
        If clbScripts.SelectedIndex < 0 Then Exit Sub
        Dim sScriptName As String = clbScripts.Items(clbScripts.SelectedIndex).ToString
        Dim sScriptLine As String

        lblScript.Text = sScriptName
        txtScript.Text = ""
        ' Each line is followed by vbCrLf, so the shown text always ends in a line break.
        For Each sScriptLine In HSmodule.Exports(sScriptName)
            txtScript.Text = txtScript.Text & sScriptLine & vbCrLf
        Next
    End Sub

    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        Dim i As Integer

        For i = 0 To clbScripts.Items.Count - 1
            clbScripts.SetItemCheckState(i, CheckState.Unchecked)
        Next

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Dim i As Integer

        For i = 0 To clbScripts.Items.Count - 1
            clbScripts.SetItemCheckState(i, CheckState.Checked)
        Next

    End Sub

    Private Sub btnExportScripts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportScripts.Click
        Dim iIdx As Integer
        Dim iLine As Integer
        Dim sExportFile As String
        Dim sScriptName As String
        ' The starting size does not matter, because the array is sized again for each script
        ' before it is written.
        Dim sSelected(5) As String
        Dim bAnySelected As Boolean = False
        Dim sExportText As String

        ' File paths are built by plain concatenation, so the folder must end in a backslash;
        ' "C:\Scripts" becomes "C:\Scripts\". An empty folder stays empty: the files go to the
        ' current folder.
        If txtExportDirectory.Text.Length > 0 AndAlso txtExportDirectory.Text.Substring(txtExportDirectory.Text.Length - 1) <> "\" Then
            txtExportDirectory.Text = txtExportDirectory.Text & "\"
        End If

        My.Settings.ExportDirectory = txtExportDirectory.Text
        My.Settings.Save()
        sExportFile = txtExportDirectory.Text
        ' The message starts with this header and gains a line only for each file actually
        ' written; failed writes get their own message box.
        sExportText = "The following scripts have been exported to " & txtExportDirectory.Text & ":" & vbCrLf & vbCrLf
        HSmodule.theMainForm.MyLog(sExportText)
        For iIdx = 0 To clbScripts.Items.Count - 1
            If clbScripts.GetItemChecked(iIdx) = True Then
                bAnySelected = True
                sScriptName = clbScripts.Items(iIdx).ToString
                ' Sized to this script first, so a script with no lines writes none from an earlier
                ' one.
                ReDim sSelected(HSmodule.Exports(sScriptName).Count - 1)
                For iLine = 0 To HSmodule.Exports(sScriptName).Count - 1
                    ReDim Preserve sSelected(iLine)
                    sSelected(iLine) = HSmodule.Exports(sScriptName)(iLine)
                Next
                Try
                    ' For example, folder "C:\Scripts\" and class "Door" give
                    ' "C:\Scripts\Door.vb"; a file already there is overwritten.
                    File.WriteAllLines(sExportFile & sScriptName & ".vb", sSelected)
                    sExportText = sExportText & "      " & sScriptName & ".vb" & vbCrLf
                    HSmodule.theMainForm.MyLog("      " & sScriptName & ".vb")
                Catch ex As Exception
                    MsgBox("Could not Export to " & sExportFile & sScriptName & ".vb" & vbCrLf & ex.Message)
                End Try
            End If
        Next
        ' The summary appears whenever any item was checked, even if every write failed.
        If bAnySelected Then
            MsgBox(sExportText, , "belviTix Export")
        Else
            MsgBox("NO SCRIPTS SELECTED FOR EXPORT", , "belviTix Export")
        End If
    End Sub

    Private Sub cboFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiles.SelectedIndexChanged
        Dim sScriptFile As String
        Dim sFilename As String
        Dim sClassName As String
        Dim vScriptData As ScriptData
        Dim bFound As Boolean

        clbScripts.Items.Clear()
        sFilename = CStr(cboFiles.Items(cboFiles.SelectedIndex))
        ' Only the file name part is compared, so scripts from files with the same name in
        ' different folders are all listed.
        For Each vScriptData In HSmodule.Scripts.Values
            sScriptFile = Path.GetFileName(vScriptData.Filename)
            If sScriptFile = sFilename Then
                bFound = False
                ' Several scripts in one file may share a class name; this scan adds each name
                ' only once, e.g. classes Door, Door, Lamp list as Door, Lamp.
                For Each sClassName In clbScripts.Items
                    If sClassName = vScriptData.ClassName Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    clbScripts.Items.Add(vScriptData.ClassName)
                End If
            End If
        Next
    End Sub
End Class
