' Backs the form's data-entry and batch-conversion controls. Each handler for combo boxes 14 to 20
' validates the field identified by that control's Tag and marks the current record unsaved. The
' conversion button walks every matching file in the saved-reports folder. For each one it clears
' the demographics, loads the file into the shared current-record state, and saves it again. Load
' and save errors let the user skip that file or stop the batch.
Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    Private Enum ipvDBFCurrentContext
        ipvDBF_0_NoContextSelected = 0
        ipvDBF_1_LoggedInToProgram = 1
        ipvDBF_2_OnOptionsScreen = 2
        ipvDBF_3_NewRecordInCreation = 3
        ipvDBF_4_EditingOnScreen = 4
        ipvDBF_5_SavingRecord = 5
        ipvDBF_6_WaitingForTestStart = 6
        ipvDBF_7_GivingTest = 7
        ipvDBF_8_TestComplete = 8
        ipvDBF_9_TestNotCompleted = 9
    End Enum

    Private Sub cboDBF14_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF14.TextUpdate
        bpvDBFValidateDataField(cboDBF14.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub
    Private Sub cboDBF15_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF15.TextUpdate
        bpvDBFValidateDataField(cboDBF15.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub
    Private Sub cboDBF16_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF16.TextUpdate
        bpvDBFValidateDataField(cboDBF16.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub
    Private Sub cboDBF17_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF17.TextUpdate
        bpvDBFValidateDataField(cboDBF17.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub
    Private Sub cboDBF18_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF18.TextUpdate
        bpvDBFValidateDataField(cboDBF18.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub
    Private Sub cboDBF19_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF19.TextUpdate
        bpvDBFValidateDataField(cboDBF19.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub cboDBF20_textupdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDBF20.TextUpdate
        bpvDBFValidateDataField(cboDBF20.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub btnE50ConvertDSTToDAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE50ConvertDSTToDAT.Click
        Dim lvFlagSuccess As Boolean
        Dim lvOriginalButtonText As String
        Dim lvFileName As String
        Dim lvCounter As Integer

        lvOriginalButtonText = Me.btnE50ConvertDSTToDAT.Text

        ' Cancel stops before any file is touched; the prompt text has the folder path and the
        ' cumulative results file name filled in.
        If MsgBox(sMSG_GetMessageText("E50MM").Replace("<*CD>", spvSavedReportsPath).Replace("<*DF>", _
            spvCumulativeResultsFile), MsgBoxStyle.OkCancel, sMSG_GetMessageText("E50MT")) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' The path is joined directly to the wildcard, so the saved-reports path must already end
        ' with a separator to match files inside it.
        lvFileName = spvSavedReportsPath & "*" & sMSG_GetMessageText("FNEXT")

        ' Dir with a pattern starts the enumeration and returns only the first file's name,
        ' without its folder, or an empty string when nothing matches.
        lvFileName = Dir(lvFileName, FileAttribute.Normal)

        lvCounter = 0
        Do While lvFileName <> ""
            ' The sleep blocks the UI thread for one second per file, so Refresh is needed to
            ' repaint the new button text while the loop runs.
            Me.btnE50ConvertDSTToDAT.Text = "Processing " & lvFileName
            Threading.Thread.Sleep(1000)
            Me.Refresh()

            lvCounter = lvCounter + 1

            ' Clearing first stops fields from the previous file carrying into this one if the
            ' load leaves some unset.
            bpvDBFClearDemographics()

            Try
                ' Dir gives a bare name, so the folder is prepended and kept in the shared
                ' current-file name.
                spvDBFCurrentUserFileName = spvSavedReportsPath & lvFileName
                lvFlagSuccess = bpvDBFLoadData(spvDBFCurrentUserFileName)
            Catch ex As Exception
                ' OK skips the save step for this file. Cancel ends the whole batch.
                lvFlagSuccess = False
                If MsgBox(sMSG_GetMessageText("E50EM").Replace("<*FN>", spvDBFCurrentUserFileName), _
                          MsgBoxStyle.OkCancel, _
                          sMSG_GetMessageText("E50ET")) = MsgBoxResult.Cancel Then
                    Me.btnE50ConvertDSTToDAT.Text = lvOriginalButtonText
                    Exit Sub
                End If
            End Try

            Try
                ' Saving runs only after a successful load, so a failed load skips this file's
                ' save.
                If lvFlagSuccess Then lvFlagSuccess = bpvDBFSaveData(False, True, False)
            Catch ex As Exception
                If MsgBox(sMSG_GetMessageText("E502M").Replace("<*FN>", spvSavedReportsPath), _
                          MsgBoxStyle.OkCancel, _
                          sMSG_GetMessageText("E502T")) = MsgBoxResult.Cancel Then
                    Me.btnE50ConvertDSTToDAT.Text = lvOriginalButtonText
                    Exit Sub
                End If
            End Try

            ' Dir with no arguments continues the same enumeration and returns an empty string
            ' after the last file, which ends the loop.
            lvFileName = Dir()
        Loop

        Me.btnE50ConvertDSTToDAT.Text = lvOriginalButtonText

        MsgBox(sMSG_GetMessageText("E503M"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("E503T"))

        Me.Refresh()

    End Sub

End Class
