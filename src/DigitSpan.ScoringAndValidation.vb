' Scores recorded digit-span response lines into a compact summary string. It also checks and
' reformats demographic fields on the record page, and runs the load, save and file-browse buttons
' and the instruction screens shown before a test. Counts and limits come from message text read
' with sMSG_GetMessageText. Each txtDBF text box sends every edit through bpvDBFValidateDataField,
' which finds the field's type, length and role in the spvDBF arrays using the control's Tag, and
' calls UpdateFileName for fields marked FN. The shared flags bpvDBFCurrentRecordSaved,
' bpvDBFUpdatingFileName and epvDBFCurrentContext tie validation to the load and save handlers.
Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    '  DB File Constructor ------------------------------------------------------------
    '   Global Scope Variables -------------------------------    
    '       ------------ State Control Variables -----------------

    '  End of Storage Locations for Global Variables
    '  =======================================================================================================

    '
    '   ------------------  Start of Demographic Data Screen Allocation  -------------------
    '
    '
    '
    '
    '
    '   Computer Scoring of the Digit Span Test  ----------  11 Apr 2013  --------------------
    '
    Private Function spvScoreTests(ByVal sLines As String) As String
        '
        Dim I As Integer
        ' spvScoreTests builds the summary from text with one response per CRLF-terminated line.
        ' Each line starts with a two-digit level number, lines holding "_C_" count as correct,
        ' and lines holding the RESLN message text are skipped. If anything in the parse throws,
        ' the exception is shown and the result is "Error".
        Dim ipLine As Integer
        '
        Dim ipNumberOfTests As Integer
        ' Holds, for levels 1 to 3, the digit count of the last correct response at that level;
        ' index 0 is never set and only levels 1 to 3 reach the L= part of the report.
        Dim ipCorrectLength(3) As Integer
        ' NRepeat(level, n) counts correct responses scored while the pair counter stood at n;
        ' columns 0 to 10 exist, but column 0 is never printed.
        Dim NRepeat(,) As Integer

        Dim sTargetInformation As String
        '
        ' strip header info if we find it
        '
        Do While Strings.Left(sLines & Space(7), 7) = "Scores:"
            ' Drops everything up to and including the first CRLF, so several stacked "Scores:"
            ' lines at the front are all removed before parsing.
            sLines = Mid(sLines, InStr(sLines, vbCrLf) + 2)
        Loop
        '
        ' get number of tests
        '
        ipbNTests = CInt(sMSG_GetMessageText("NTEST"))
        Dim IJ As Integer
        '
        Dim sResultLine As String = sMSG_GetMessageText("RESLN")
        '
        Dim ipLinePoint As Integer = 1
        '
        ReDim NRepeat(ipbNTests, 10)
        '
        Dim sPickedUp As String
        Dim sScoringReport As String = ""
        '       
        Dim ipTotalOfLengths As Integer = 0
        Dim ipGoodResponses As Integer = 0
        '
        '
        Dim ipTotalScore As Integer
        ' RSPLN(level) is the product of the first digits of the RSNI and RSNT messages; half of
        ' it, rounded by CInt, sets how many NRepeat columns the report prints for that level.
        Dim RSPLN(10) As Object
        ' Column 1 counts correct lines per level, column 2 counts lines seen at that level, and
        ' column 3 holds how many leading lines at that level are not scored.
        Dim ipLevelCounts(ipbNTests, 3) As Integer
        '
        For I = 1 To ipbNTests
            ipCorrectLength(I) = 0
            ipLevelCounts(I, 1) = 0
            ipLevelCounts(I, 2) = 0
            ' Only the first character of each message is read, so each factor is 0 to 9; for
            ' example "2" and "1" give 2, so the first two lines at that level never count as
            ' correct.
            ipLevelCounts(I, 3) = Val(Strings.Left(sMSG_GetMessageText(Format(I, "0") & "LSNI"), 1)) * Val(Strings.Left(sMSG_GetMessageText(Format(I, "0") & "LSNT"), 1))
            '
            For IJ = 1 To 10
                NRepeat(I, IJ) = 0
            Next IJ
            ipTotalOfLengths += Val(Strings.Left(sMSG_GetMessageText(Format(I, "0") & "RSNI"), 1)) * Val(Strings.Left(sMSG_GetMessageText(Format(I, "0") & "RSNT"), 1))
            '
            RSPLN(I) += Val(Strings.Left(sMSG_GetMessageText(Format(I, "0") & "RSNI"), 1)) * Val(Strings.Left(sMSG_GetMessageText(Format(I, "0") & "RSNT"), 1))
            '
        Next I
        '
        Try
            '
            Dim ipCurrentTestLengthIndex As Integer = 0
            Dim ipSuccessCount As Integer

            '
            ' get number of target lines
            '
            ipNumberOfTests = ipvCountCRLF(sLines)
            '
            For ipLine = 1 To ipNumberOfTests
                '
                ' count and set level of line
                '
                ipLinePoint = InStr(sLines, vbCrLf) - 1
                ' The loop runs once per CRLF counted, so each pass finds a terminator; trailing
                ' text after the last CRLF is never read.
                sPickedUp = Strings.Left(sLines, ipLinePoint)
                '
                sLines = Mid(sLines, ipLinePoint + 3)
                '
                If InStr(sPickedUp, sResultLine) > 0 Then
                    ' The skipped result line still uses up an ipLine value, which shifts which
                    ' later lines fall on even numbers.
                    GoTo N829
                End If
                '
                If Format(ipCurrentTestLengthIndex, "00") <> Strings.Left(sPickedUp, 2) Then
                    ' A change in the leading two digits marks the start of a new level.
                    ipSuccessCount = 0
                End If
                '
                ipCurrentTestLengthIndex = CInt(Strings.Left(sPickedUp, 2))
                ' Counts every non-result line at the level, scored or not. A non-numeric prefix
                ' makes CInt throw, which ends in "Error".
                ipLevelCounts(ipCurrentTestLengthIndex, 2) += 1
                '
                ' increment if line even
                '
                If ipLine Mod 2 = 0 Then ipSuccessCount += 1
                '
                '  see if this answer is correct 
                If ipLevelCounts(ipCurrentTestLengthIndex, 2) > ipLevelCounts(ipCurrentTestLengthIndex, 3) AndAlso InStr(sPickedUp, "_C_") > 0 Then
                    '
                    ' increment  number of good tests
                    '
                    ipLevelCounts(ipCurrentTestLengthIndex, 1) += 1
                    '
                    NRepeat(ipCurrentTestLengthIndex, ipSuccessCount) += 1
                    '
                    ipGoodResponses += 1
                    '
                    sTargetInformation = Trim(Mid(sPickedUp, InStr(sPickedUp & Space(10), "_C_") + 3))
                    '
                    sTargetInformation = Trim(Mid(sTargetInformation, InStr(sTargetInformation, "_") + 1))
                    ' Example: "_C_ x_4821_y" leaves "x_4821_y", then "4821_y", then "4821",
                    ' giving 4. Later correct lines at the same level overwrite this. With no
                    ' second "_", Left receives -1 and throws, which ends in "Error".
                    ipCorrectLength(ipCurrentTestLengthIndex) = Len(Trim(Strings.Left(sTargetInformation, InStr(sTargetInformation, "_") - 1)))
                    '
                End If
' Target of the GoTo above; control goes straight on to the next line.
N829:
            Next ipLine
            '
            ' get answers together for this answer
            sScoringReport = "Scores: "
            ' Example: level 1 with 3 correct lines, RSPLN 4 and NRepeat columns 1 and 2 holding 1
            ' and 2 gives "1=03(12)", and the string ends like "T=05,L=456|".
            For ipTotalScore = 1 To ipbNTests
                '
                sScoringReport = sScoringReport & Format(ipTotalScore, "0=") & Format(ipLevelCounts(ipTotalScore, 1), "00(")
                '
                For I = 1 To CInt(RSPLN(ipTotalScore) / 2)
                    ' Each count is written with "0", so a count of 10 or more prints all its
                    ' digits and the field is not fixed width.
                    sScoringReport = sScoringReport & Format(NRepeat(ipTotalScore, I), "0")
                Next I
                sScoringReport = sScoringReport & ")"
            Next ipTotalScore
            '
            sScoringReport = sScoringReport & "T=" & Format(ipGoodResponses, "00") & ",L=" & Format(ipCorrectLength(1), "0") & Format(ipCorrectLength(2), "0") & Format(ipCorrectLength(3), "0") & "|"
            '
            '
            spvScoreTests = sScoringReport
            '
        Catch exp As System.Exception
            ' Shows the full exception text before returning the "Error" marker.
            MsgBox(exp.ToString)
            spvScoreTests = "Error"
        End Try
        '
    End Function
    ''' <summary>
    ''' ipvCountCRLF counts CR+LF pairs from left to right, skipping past each match; "a" &amp;
    ''' vbCrLf &amp; "b" &amp; vbCrLf gives 2, an empty string gives 0, and a lone CR or LF is not
    ''' counted.
    ''' </summary>
    Private Function ipvCountCRLF(ByVal sAnyString As String) As Integer
        '
        Dim I As Integer
        Dim N As Integer = 0
        '
        I = 1
        '
        Do While I < Len(sAnyString)
            If Mid(sAnyString, I, 2) = vbCrLf Then
                N = N + 1
                I = I + 2
            Else
                I = I + 1
            End If
        Loop
        '
        ipvCountCRLF = N
        '
    End Function
    '
    ' checks one data field by its item number (the control's Tag)
    '
    Private Function bpvDBFValidateDataField(ByVal sControlTag As String) As Boolean
        Dim bpFieldOK As Boolean = True
        ' Val reads the leading number of the Tag, so "7" selects item 7 and a non-numeric Tag
        ' selects item 0.
        Dim ipItem As Integer = Val(sControlTag)
        '
        Select Case spvDBFTypes(ipItem)
            Case "TX"
                ' The length limit is stored as text in spvDBFLens and converted with Val.
                If Len(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text) > Val(spvDBFLens(ipItem)) Then
                    MsgBox(sMSG_GetMessageText("TXLEM"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("TXLNT") & ": >> " & spvDBFLabels(ipItem))
                    ' If the control is one of the txtDBF boxes below, setting Text raises
                    ' TextChanged and runs this check again on the shortened text, which then
                    ' passes.
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text = Strings.Left(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text, Val(spvDBFLens(ipItem)))
                    bpFieldOK = False
                End If
                If spvDBFRequireds(ipItem) = "FN" Then
                    ' Marks the coming file-name change as coming from here. If UpdateFileName
                    ' writes an FN-type field, that field's validation sees this flag and does not
                    ' set bpvDBFSuppressFileNameUpdates.
                    bpvDBFUpdatingFileName = True
                    UpdateFileName(ipItem)
                End If
            Case "DT"
                ' For dates, too much text only brings a warning; the text is kept.
                If Len(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text) > Val(spvDBFLens(ipItem)) Then
                    MsgBox(sMSG_GetMessageText("TXLEM"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("TXLNT") & ": >> " & spvDBFLabels(ipItem))
                    bpFieldOK = False
                End If
                ' The date is tested only when the text reaches exactly the full length, so partly
                ' typed dates are not flagged.
                If Len(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text) = Val(spvDBFLens(ipItem)) Then
                    If Not IsDate(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text) Then
                        MsgBox(sMSG_GetMessageText("DTERM") & ": >> " & spvDBFFormats(ipItem), MsgBoxStyle.OkCancel, sMSG_GetMessageText("DTERT") & ": >> " & spvDBFLabels(ipItem))
                        pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text = ""
                        bpFieldOK = False
                        ' Returning here skips the closing steps, so the context and
                        ' bpvDBFUpdatingFileName keep their values.
                        Return bpFieldOK
                    End If
                    ' With a limit of 10, "dd/mm/yyyy" becomes "yyyy-mm-dd". That result has no
                    ' "-" at index 2, so a later pass through spvSpinDate leaves it unchanged.
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text = spvSpinDate(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text)
                    If spvDBFRequireds(ipItem) = "FN" Then
                        bpvDBFUpdatingFileName = True
                        UpdateFileName(ipItem)
                    End If
                End If
            Case "NT"
                ' A blank numeric field is accepted.
                If pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text.Trim.Length > 0 Then
                    If Not IsNumeric(pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text) Then
                        MsgBox(sMSG_GetMessageText("NUMTM"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("NUMTT") & ": >> " & spvDBFLabels(ipItem) & " Value <" & pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text & ">")
                        pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text = ""
                        bpFieldOK = False
                    End If
                    ' The file-name update runs even after non-numeric text has just been cleared.
                    If spvDBFRequireds(ipItem) = "FN" Then
                        bpvDBFUpdatingFileName = True
                        UpdateFileName(ipItem)
                    End If
                End If
            Case "FN"
                ' Without the flag, the edit came from somewhere other than UpdateFileName, so
                ' automatic file-name updates are turned off.
                If Not bpvDBFUpdatingFileName Then
                    bpvDBFSuppressFileNameUpdates = True
                End If
                bpFieldOK = True
            Case "CB"
                ' Any text starting with "0=" counts as no choice made.
                If pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text.StartsWith("0=") Then
                    MsgBox(sMSG_GetMessageText("REQIM").Replace("<*VN*>", spvDBFVNames(ipItem)), MsgBoxStyle.OkOnly, sMSG_GetMessageText("REQIT") & ": >> " & spvDBFLabels(ipItem))
                    ' The placeholder starts with "0=", so the field still counts as unchosen
                    ' until a real choice replaces it.
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipItem)).Text = "0=Choose"
                    bpFieldOK = False
                End If
        End Select
        '
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_4_EditingOnScreen
        If Not bpFieldOK Then
            ' Only a failure clears the saved flag here; a pass leaves it as it was.
            bpvDBFCurrentRecordSaved = False
        End If
        ' Cleared after each check so the flag covers only the UpdateFileName call made in this
        ' pass.
        bpvDBFUpdatingFileName = False
        Return bpFieldOK
        '
    End Function
    '
    ' turns a dd-mm-yyyy style date around to yyyy-mm-dd
    '
    Private Function spvSpinDate(ByVal sAnyDate As String) As String
        ' Any of "/", "_", ",", space or "." becomes "-".
        Dim sDate As String = sAnyDate.Replace("/", "-").Replace("_", "-").Replace(",", "-").Replace(" ", "-").Replace(".", "-")
        ' Only a 10-character value with separators at zero-based positions 2 and 5 is reordered;
        ' anything else comes back with only its separators changed.
        If sDate(2) = "-" And sDate(5) = "-" And Len(sDate) = 10 Then
            Return sDate.Substring(6, 4) & sDate(2) & sDate.Substring(3, 2) & sDate(2) & sDate.Substring(0, 2)
        End If
        Return sDate
    End Function
    '
    Private Sub txtDBF01_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF01.TextChanged
        ' Every txtDBF handler follows this pattern: it checks the field named by its Tag, then
        ' marks the record unsaved whatever the result, since any edit makes the screen differ
        ' from the file.
        bpvDBFValidateDataField(txtDBF01.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF02_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF02.TextChanged
        bpvDBFValidateDataField(txtDBF02.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF03_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF03.TextChanged
        bpvDBFValidateDataField(txtDBF03.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF04_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF04.TextChanged
        bpvDBFValidateDataField(txtDBF04.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF05_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF05.TextChanged
        bpvDBFValidateDataField(txtDBF05.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF06_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF06.TextChanged
        bpvDBFValidateDataField(txtDBF06.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF07_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF07.TextChanged
        bpvDBFValidateDataField(txtDBF07.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF08_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF08.TextChanged
        bpvDBFValidateDataField(txtDBF08.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF09_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF09.TextChanged
        bpvDBFValidateDataField(txtDBF09.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF10_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF10.TextChanged
        bpvDBFValidateDataField(txtDBF10.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF11_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF11.TextChanged
        bpvDBFValidateDataField(txtDBF11.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF12_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF12.TextChanged
        bpvDBFValidateDataField(txtDBF12.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF13_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF13.TextChanged
        bpvDBFValidateDataField(txtDBF13.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF14_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF14.TextChanged
        bpvDBFValidateDataField(txtDBF14.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF15_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF15.TextChanged
        bpvDBFValidateDataField(txtDBF15.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF16_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF16.TextChanged
        bpvDBFValidateDataField(txtDBF16.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF17_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF17.TextChanged
        bpvDBFValidateDataField(txtDBF17.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF18_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF18.TextChanged
        bpvDBFValidateDataField(txtDBF18.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF19_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF19.TextChanged
        bpvDBFValidateDataField(txtDBF19.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub txtDBF20_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDBF20.TextChanged
        bpvDBFValidateDataField(txtDBF20.Tag)
        bpvDBFCurrentRecordSaved = False
    End Sub

    Private Sub btnC03SaveCurrentRecord_Click(sender As System.Object, e As System.EventArgs) Handles btnC03SaveCurrentRecord.Click
        ' Saving goes ahead only if checking all fields passes. Afterwards the saved flag follows
        ' the save result, so a failed save leaves the record marked unsaved.
        Dim bpSaneData As Boolean
        Dim bpSaveOK As Boolean
        '
        bpSaneData = bpvDBFValidateDataFields(False)
        '
        If bpSaneData = True Then
            ' The context reads saving while bpvDBFSaveData runs and waiting-for-test-start after
            ' it.
            epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_5_SavingRecord
            Me.Text = "D I G I - S P A N"
            bpSaveOK = bpvDBFSaveData(True, False, True)
            epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_6_WaitingForTestStart
            Me.Text = "D I G I - S P A N"
            btnC01CreateNewRecord.Focus()
            btnC02LoadSavedRecord.Visible = True
            btnC03SaveCurrentRecord.Visible = True
            btnC04BrowseForFiles.Visible = True
            btnC05CancelRecord.Visible = True
            '  hmm, this is not for re-save
            bpvDBFCurrentRecordSaved = bpSaveOK
        End If
        '
    End Sub

    Private Sub btnC02LoadSavedRecord_Click(sender As System.Object, e As System.EventArgs) Handles btnC02LoadSavedRecord.Click
        Dim bpLoadOK As Boolean
        Dim I As Integer
        '  
        If bpvDBFCurrentRecordSaved = False Then
            ' Asks only when there are unsaved edits; Cancel keeps the current record.
            If MsgBox(sMSG_GetMessageText("C01NS"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("C01NT")) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        '
        dlgC02BrowseForFile.DefaultExt = sMSG_GetMessageText("FNEXT")
        ' The dialog opens in spvClientDataPath, with the default extension taken from the FNEXT
        ' message.
        dlgC02BrowseForFile.InitialDirectory = spvClientDataPath
        If dlgC02BrowseForFile.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        '
        spvDBFCurrentUserFileName = dlgC02BrowseForFile.FileName
        ' The chosen path is stored as both the user and the external file name.
        spvDBFCurrentExternalFileName = dlgC02BrowseForFile.FileName
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_4_EditingOnScreen
        Me.Text = "D I G I - S P A N"
        bpLoadOK = bpvDBFLoadData(spvDBFCurrentUserFileName)
        If bpLoadOK = False Then
            ' On a failed load the context goes back to logged-in and the method leaves before any
            ' fields are shown.
            epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram
            Me.Text = "D I G I - S P A N"
            Exit Sub
        End If
        ' ---- display controls
        For I = 1 To ipvNumberOfDBFItems
            ' Items of type HD stay hidden.
            If spvDBFTypes(I) <> "HD" Then
                pgC00DemographicsPage.Controls(spvDBFControlName(I)).Visible = True
            End If
        Next I
        '
        btnC02LoadSavedRecord.Visible = True
        btnC03SaveCurrentRecord.Visible = True
        btnC05CancelRecord.Visible = True
        btnC04BrowseForFiles.Visible = True
        btnC03SaveCurrentRecord.Focus()
        ' A freshly loaded record matches its file, so it counts as saved.
        bpvDBFCurrentRecordSaved = True
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_6_WaitingForTestStart
        Me.Text = "D I G I - S P A N"
        '
    End Sub

    '
    ' sets the various screens by the passed Key
    '
    Private Sub ProcessScreenButtonPairs(ByVal sKey As String)

        ' get the number of pairs of screens
        Dim ipNumberOfScreenPairs As Integer
        ' Only the first character is read, so there are 0 to 9 pairs; a non-digit first character
        ' gives 0 and no screens.
        ipNumberOfScreenPairs = Val(Strings.Left(sMSG_GetMessageText(sKey & "NRP"), 1))
        '
        ' step through each pair of screens
        '
        Dim ipNumberOfLinesInPair As Integer
        '
        Dim ipPairIndex As Integer
        Dim ipLineIndex As Integer
        '
        For ipPairIndex = 1 To ipNumberOfScreenPairs
            '
            ipNumberOfLinesInPair = Val(Strings.Left(sMSG_GetMessageText(sKey & "D" & Format(ipPairIndex, "0") & "0"), 1))
            ' Height is lines × font height × 1.25; for example 4 lines of a 16-pixel font gives
            ' 80.
            txtD01InstructionsPanel.Height = ipNumberOfLinesInPair * (txtD01InstructionsPanel.Font.Height * 1.25)
            txtD01InstructionsPanel.Text = ""
            For ipLineIndex = 1 To ipNumberOfLinesInPair
                txtD01InstructionsPanel.Text &= sMSG_GetMessageText(sKey & "D" & Format(ipPairIndex, "0") & Format(ipLineIndex, "0")) & vbCrLf
            Next ipLineIndex

            TabCtlDigitSpanTest.Tag = 3
            btnD01StartTestV2.Text = sMSG_GetMessageText(sKey & "BT" & Format(ipPairIndex, "0"))
            txtD01InstructionsPanel.Visible = True

            ' Centres the panel across the test page; the button below is centred the same way.
            txtD01InstructionsPanel.Left = pgD00DigitSpanTest.Left + (pgD00DigitSpanTest.Width / 2 - txtD01InstructionsPanel.Width / 2)
            btnD01StartTestV2.Left = pgD00DigitSpanTest.Left + (pgD00DigitSpanTest.Width / 2 - btnD01StartTestV2.Width / 2)

            ' Places the button below the panel, with a gap of 5% of the panel's height.
            btnD01StartTestV2.Top = txtD01InstructionsPanel.Top + txtD01InstructionsPanel.Height * 1.05
            ' The button stays hidden while the text is shown and any sound plays, so it cannot be
            ' clicked before the prompt ends.
            btnD01StartTestV2.Visible = False

            txtD01InstructionsPanel.Refresh()
            '
            If spvAlsoSpeakInstructions.ToUpper = "YES" Then
                Try
                    ' WaitToComplete blocks until the sound ends; any failure, such as a file that
                    ' cannot be played, gives a beep instead.
                    My.Computer.Audio.Play(spvWaveSoundsPath & sMSG_GetMessageText(sKey & "SF" & Format(ipPairIndex, "0")), AudioPlayMode.WaitToComplete)
                Catch
                    Beep()
                End Try
            End If
            '
            My.Application.DoEvents()
            ' DoEvents lets the panel repaint, then there is a half-second pause before the button
            ' appears.
            Threading.Thread.Sleep(500)
            ' set button to visible
            btnD01StartTestV2.Visible = True
            btnD01StartTestV2.Enabled = True
            btnD01StartTestV2.Focus()
            ' wait for it to be clicked
            bpbWaitingForNextButtonClick = True
            Do While bpbWaitingForNextButtonClick = True
                My.Application.DoEvents()
                Threading.Thread.Sleep(200)
            Loop
            ' erase screen & button text
            txtD01InstructionsPanel.Visible = False
            ' Both are hidden before the next pair is drawn.
            btnD01StartTestV2.Visible = False
            '
        Next ipPairIndex
        '
    End Sub
    '
    Private Sub btnC04BrowseForFiles_Click(sender As System.Object, e As System.EventArgs) Handles btnC04BrowseForFiles.Click
        '
        If dlgC04BrowseForLocation.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The dialog's Tag must hold the name of a demographics-page control, whose text then gets
        ' the chosen path; Cancel changes nothing.
        pgC00DemographicsPage.Controls.Item(dlgC04BrowseForLocation.Tag).text = dlgC04BrowseForLocation.FileName
        spvDBFCurrentExternalFileName = dlgC04BrowseForLocation.FileName
        '
    End Sub
    '
End Class
