' Handles the login check against five stored name and password entries, and the life cycle of one
' test record. That life cycle covers clearing the demographics page, building the record's file
' name from chosen fields, and checking required fields. It also covers reading and writing the
' record as a tagged text file, and optionally appending one fixed-width line to a cumulative
' file. Page controls are found by names built from the item index ("txtDBF" or "cboDBF" plus two
' digits), and the parallel item arrays of names, types, required flags and lengths drive every
' loop. Shared state includes the context enum, which gates login and validation, and the user and
' external file names, which clearing resets and which UpdateFileName and saving consult. A save
' that writes the record file reloads it into the controls, so each repeated item's text then
' begins with its score summary line, which later saves strip again.
Imports System.IO

Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the typed name and password against the stored entries and, on success, switches the
    ''' form into the logged-in state.
    ''' </summary>
    Private Sub ProcessLogin()
        ' Relies on the context enum being ordered: any context at or past logged-in means a login
        ' already happened, so another Enter or click does nothing.
        If epvDBFCurrentContext >= ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram Then Exit Sub
        ' "xINVALIDx" is a not-found marker: it is reset on every non-matching entry, so after the
        ' loop it survives only if no stored name matched.
        Dim spvUserName As String = "xINVALIDx"
        Dim spvUserEncryptedPassword As String = "None"

        ' The five slots are scanned in order and the first matching name wins; blank slots are
        ' skipped.
        For ipbX As Integer = 1 To 5
            If spvUsernamesAndPasswords(ipbX) = "" Then Continue For
            ' The name runs from character 11 (one past the length of "UserPassX:") up to the
            ' first "]", then is trimmed and uppercased. For an entry "[UserPass1:abc]=XYZ" that
            ' gives "ABC", and the typed name is trimmed and uppercased the same way, so case and
            ' surrounding spaces don't matter.
            spvUserName = spvUsernamesAndPasswords(ipbX).Substring("UserPassX:".Length + 1, spvUsernamesAndPasswords(ipbX).IndexOf("]") - ("UserPassX:".Length + 1)).Trim.ToUpper
            If txtB01Username.Text.Trim.ToUpper = spvUserName Then
                spvCurrentUsername = spvUserName
                ' Everything after the first "=" is the stored encrypted password, "XYZ" in the
                ' example above.
                spvUserEncryptedPassword = spvUsernamesAndPasswords(ipbX).Substring(spvUsernamesAndPasswords(ipbX).IndexOf("=") + 1).Trim
                Exit For
            Else
                spvUserName = "xINVALIDx"
            End If
        Next
        ' An unknown name and a wrong password show the same message, so the user isn't told which
        ' part failed.
        If spvUserName = "xINVALIDx" Then
            MsgBox(sMSG_GetMessageText("B03M1"), MsgBoxStyle.OkOnly, sMSG_GetMessageText("B03T1"))
            Exit Sub
        End If
        ' Unlike the name, the password comparison is exact and case-sensitive; the decrypted
        ' value stays in spvCurrentPassword.
        spvCurrentPassword = sENC_Decrypt(spvUserEncryptedPassword)
        If txtB02Password.Text <> spvCurrentPassword Then
            MsgBox(sMSG_GetMessageText("B03M1"), MsgBoxStyle.OkOnly, sMSG_GetMessageText("B03T1"))
            Exit Sub
        End If
        ' Its all zipetty do daa. 
        txtB02Password.Text = ""

        ' The button text comes from a message template whose "<Username>" placeholder becomes the
        ' name followed by a line break.
        btnB03ClickToLogin.Text = sMSG_GetMessageText("B03T2").Replace("<Username>", spvCurrentUsername & vbCrLf)
        btnB03ClickToLogin.BackColor = Color.Lime
        ' Setting this context is what makes later calls return at the top of this method.
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram
        Text = "D I G I - S P A N ipvDBF_1_LoggedInToProgram"
        Refresh()
        TabCtlDigitSpanTest.SelectedIndex = 2
        TabCtlDigitSpanTest.Tag = 2
        lblCopyrightNotice.Text = "D I G I T - S P A N" & vbCrLf &
                                  "Test" & vbCrLf &
                                  "Logged in as" & vbCrLf &
                                  spvCurrentUsername & vbCrLf & vbCrLf &
                                  "(c) Copyright 2013" & vbCrLf &
                                  "Pat Sample, PhD"
    End Sub

    Private Sub txtB01Username_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtB01Username.TextChanged
        EnableButtonB03()
    End Sub

    Private Sub txtB02Password_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtB02Password.KeyPress
        ' Enter in the password box submits directly, even while the login button is disabled;
        ' ProcessLogin's own name and password checks then decide.
        If e.KeyChar = vbCr Then ProcessLogin()
    End Sub

    Private Sub txtB02Password_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtB02Password.TextChanged
        EnableButtonB03()
    End Sub

    ''' <summary>
    ''' The login button is enabled only when both boxes hold non-blank text after trimming; the
    ''' blue fore colour is set on enabling and left as is on disabling.
    ''' </summary>
    Private Sub EnableButtonB03()
        If txtB02Password.Text.Trim.Length > 0 And txtB01Username.Text.Trim.Length > 0 Then
            btnB03ClickToLogin.Enabled = True
            btnB03ClickToLogin.ForeColor = Color.Blue
        Else
            btnB03ClickToLogin.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Shows the given text followed by " not ready yet"; sMsg has no declared type, so any value
    ''' that concatenates with a string is accepted.
    ''' </summary>
    Private Sub pvNotReadyYet(sMsg)
        MsgBox(sMsg & " not ready yet")
    End Sub

    Private Sub btnC01CreateNewRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC01CreateNewRecord.Click
        ' An unsaved current record needs confirmation; Cancel leaves the screen and the context
        ' untouched.
        If bpvDBFCurrentRecordSaved = False Then
            If MsgBox(sMSG_GetMessageText("C01NS"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("C01NT")) = MsgBoxResult.Cancel Then Exit Sub
        End If
        ' The context passes through new-record-in-creation while the page is cleared, then lands
        ' on editing, the level at which field validation starts running.
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_3_NewRecordInCreation
        Text = "D I G I - S P A N"
        ' Clearing also empties both file names and lifts the suppression of file-name updates, so
        ' the new record's name is rebuilt from its own fields.
        bpvDBFClearDemographicsScreen()
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_4_EditingOnScreen
        Text = "D I G I - S P A N"
        btnC04BrowseForFiles.Visible = True
        ' The test date item is filled with today's date in year/month/day form with slashes.
        pgC00DemographicsPage.Controls(spvGetControlNameFromVarName("TDATE")).Text = Format(Now, "yyyy/MM/dd") ' Fix the date of testing to today. 
    End Sub

    ''' <summary>
    ''' Maps an item variable name to its text-box name by the item's index, e.g. the item at index
    ''' 7 gives "txtDBF07". A name not in the list is treated as a program error: after the message,
    ''' End stops the whole application.
    ''' </summary>
    Private Function spvGetControlNameFromVarName(ByVal sVarname As String) As String
        'Locate the Test Date variable
        For ipbX As Integer = 1 To ipvNumberOfDBFItems
            If spvDBFVNames(ipbX) = sVarname Then
                spvGetControlNameFromVarName = "txtDBF" & Format(ipbX, "00")
                Exit Function
            End If
        Next
        MsgBox("Internal Error DG050 - can't locate date var", MsgBoxStyle.Critical, "Internal Error")
        End
    End Function

    ''' <summary>
    ''' The name is built from the client data path, then a prefix message text, then the text of
    ''' each item whose required flag is "FN", in item order with spaces turned to underscores, then
    ''' an extension message text. For two such fields holding "AB" and "C D", the middle part is
    ''' "ABC_D". The iControl argument is not read here.
    ''' </summary>
    Public Sub UpdateFileName(ByVal iControl As Integer)
        Dim spvUserFileName As String = spvClientDataPath & sMSG_GetMessageText("FNPRE")
        Dim iFNItem As Integer = 0

        ' The save, browse and cancel buttons are shown before the suppression check, so they
        ' appear even when the name is left unchanged.
        btnC03SaveCurrentRecord.Visible = True
        btnC04BrowseForFiles.Visible = True
        btnC05CancelRecord.Visible = True
        If bpvDBFSuppressFileNameUpdates Then Exit Sub
        For ipbX As Integer = 1 To ipvNumberOfDBFItems
            If spvDBFRequireds(ipbX) = "FN" Then
                spvUserFileName = spvUserFileName & pgC00DemographicsPage.Controls(spvDBFControlName(ipbX)).Text.Replace(" ", "_")
            End If
            ' Keeps the index of the last item whose type is "FN"; that item's control receives
            ' the finished name.
            If spvDBFTypes(ipbX) = "FN" Then iFNItem = ipbX
        Next
        spvUserFileName = spvUserFileName & sMSG_GetMessageText("FNEXT")

        'Check to see if there is a file name from an external source, e.g., import of a file to 
        'update with to see if we need to over-ride the internally generated file name
        'with one special from this import file. 

        spvDBFCurrentUserFileName = spvUserFileName
        If Len(Trim(spvDBFCurrentExternalFileName)) > 0 And spvDBFCurrentExternalFileName <> spvDBFCurrentUserFileName Then
            spvDBFCurrentUserFileName = spvDBFCurrentExternalFileName
        End If
        ' The result goes into the "FN"-type item's control, which is what a save writes under
        ' that item's tag.
        pgC00DemographicsPage.Controls(spvDBFControlName(iFNItem)).Text = spvDBFCurrentUserFileName

    End Sub

    ''' <summary>
    ''' Resets the page for a new record: each item not of type "HD" is made visible and emptied,
    ''' and combo items get the "0=Choose" placeholder that validation treats as missing. Always
    ''' returns True.
    ''' </summary>
    Private Function bpvDBFClearDemographicsScreen() As Boolean
        For ipbA As Integer = 1 To ipvNumberOfDBFItems
            If spvDBFTypes(ipbA) <> "HD" Then
                pgC00DemographicsPage.Controls(spvDBFControlName(ipbA)).Visible = True
                'Display the control 
                If spvDBFTypes(ipbA) = "CB" Then
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipbA)).Text = "0=Choose"
                Else
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipbA)).Text = ""
                End If
            End If
        Next
        bpvDBFClearDemographicsScreen = True
        ' Resetting both names means the next generated file name is not overridden by an earlier
        ' import, and the next record builds its file name from its own fields again.
        spvDBFCurrentUserFileName = ""
        spvDBFCurrentExternalFileName = ""
        bpvDBFSuppressFileNameUpdates = False
    End Function

    ''' <summary>
    ''' Does the same field reset as bpvDBFClearDemographicsScreen but leaves control visibility and
    ''' the file-name state alone.
    ''' </summary>
    Private Function bpvDBFClearDemographics() As Boolean
        For ipbA As Integer = 1 To ipvNumberOfDBFItems
            If spvDBFTypes(ipbA) <> "HD" Then
                If spvDBFTypes(ipbA) = "CB" Then
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipbA)).Text = "0=Choose"
                Else
                    pgC00DemographicsPage.Controls(spvDBFControlName(ipbA)).Text = ""
                End If
            End If
        Next
        bpvDBFClearDemographics = True
    End Function

    ''' <summary>
    ''' Returns True when the context is below editing or validation is switched off. Otherwise
    ''' items are checked in order and the scan stops at the first problem, so the user sees at most
    ''' one message per call.
    ''' </summary>
    Private Function bpvDBFValidateDataFields(Optional ByVal bCantSave As Boolean = False) As Boolean
        Dim ipdBad As Integer
        Dim xAns As MsgBoxResult

        bpvDBFValidateDataFields = False
        If epvDBFCurrentContext >= ipvDBFCurrentContext.ipvDBF_4_EditingOnScreen And bpvDBFSkipDataValidation = False Then
            ipdBad = 0
            For ipbX As Integer = 1 To ipvNumberOfDBFItems
                If spvDBFTypes(ipbX) <> "HD" Then
                    ' The field-level check is delegated, with the item index passed as text.
                    If bpvDBFValidateDataField(ipbX.ToString) = False Then
                        ipdBad = ipdBad + 1
                        Exit For
                    Else
                        ' Items flagged "YES" or "FN" in any case are required; a blank value, or
                        ' one starting with "0=" such as the cleared combo placeholder "0=Choose",
                        ' counts as missing.
                        If InStr("/YES/FN/", spvDBFRequireds(ipbX).ToUpper) > 0 Then
                            If pgC00DemographicsPage.Controls(spvDBFControlName(ipbX)).Text.Trim.Length = 0 Or pgC00DemographicsPage.Controls(spvDBFControlName(ipbX)).Text.StartsWith("0=") Then
                                MsgBox(sMSG_GetMessageText("REQIM").Replace("<*VN*>", spvDBFVNames(ipbX)), MsgBoxStyle.OkOnly, sMSG_GetMessageText("REQIT") & ": >> " & spvDBFLabels(ipbX))
                                ipdBad = ipdBad + 1
                                Exit For
                            End If
                        End If

                    End If
                End If
            Next
            If ipdBad > 0 Then
                ' Without bCantSave the function returns the False set at the top. With it, the
                ' user may answer Yes to go on despite the problem, and the result becomes True.
                If bCantSave = False Then Exit Function 'Was not called first from the Save Record option and we have data fields which are not validated.
                xAns = MsgBox(sMSG_GetMessageText("VALDM"), MsgBoxStyle.YesNo, sMSG_GetMessageText("VALDT"))
                If xAns = MsgBoxResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                bpvDBFValidateDataFields = True
            End If
        Else
            bpvDBFValidateDataFields = True
        End If
    End Function

    Private Function bpvDBFLoadData(ByVal sDBFCurrentUserFileName As String) As Boolean
        Dim spvDigitSpanRead As String = "None"
        Dim spvTagStart As String               'Tag start
        Dim spvTagEnd As String                 'Tag end
        Dim spvDataFromDisk As String           'String of data from the disk read
        Dim xFile As StreamReader = Nothing

        'Clear any repeating loops
        For ipbX As Integer = 1 To ipvNumberOfDBFItems
            ' Repeated ("RE") items are appended to line by line below, so they must be emptied
            ' first or a reload would double them.
            If spvDBFTypes(ipbX) = "RE" Then pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text = ""
        Next

        Try
            If My.Computer.FileSystem.FileExists(sDBFCurrentUserFileName) = False Then
                MsgBox(sMSG_GetMessageText("FILNM").Replace("<*FN*>", sDBFCurrentUserFileName), MsgBoxStyle.Critical, sMSG_GetMessageText("FILNT"))
                Return False
            End If

            xFile = New StreamReader(sDBFCurrentUserFileName)
            If xFile.ReadLine.Trim <> sMSG_GetMessageText("XMLHD").Trim Then
                NonFatalError(sMSG_GetMessageText("FILBM").Replace("<*FN>", sDBFCurrentUserFileName), sMSG_GetMessageText("FILBT") & " At Line 1")
                Return False
            End If

            If xFile.ReadLine.Trim <> sMSG_GetMessageText("DSTG1").Trim Then
                NonFatalError(sMSG_GetMessageText("FILBM").Replace("<*FN>", sDBFCurrentUserFileName), sMSG_GetMessageText("FILBT") & " At Line 3")
                Return False
            End If

            ' The test uses the line read in the previous pass, so the line equal to the DSTG2
            ' text goes through the body once and then ends the loop.
            Do While Not xFile.EndOfStream And spvDigitSpanRead <> sMSG_GetMessageText("DSTG2")
                spvDigitSpanRead = xFile.ReadLine.Trim
                spvTagStart = spvGetXMLStartTag(spvDigitSpanRead)
                spvTagEnd = spvGetXMLEndTag(spvDigitSpanRead)
                If spvTagStart <> "Error" And spvTagEnd <> "Error" Then
                    spvDataFromDisk = spvGetXMLContent(spvTagStart, spvTagEnd, spvDigitSpanRead)
                    For ipbA As Integer = 1 To ipvNumberOfDBFItems
                        ' The item name is the start tag minus its first and last characters, e.g.
                        ' "<AGE>" gives "AGE". Only the first item with that name is filled, and
                        ' lines with unknown tags are ignored.
                        If spvDBFVNames(ipbA) = Mid(spvTagStart, 2, Len(spvTagStart) - 2) Then
                            Select Case spvDBFTypes(ipbA)
                                Case "TX", "NT", "FN", "DT", "RO"
                                    pgC00DemographicsPage.Controls("txtDBF" & ipbA.ToString("00")).Text = spvDataFromDisk
                                Case "CB"
                                    pgC00DemographicsPage.Controls("cboDBF" & ipbA.ToString("00")).Text = spvDataFromDisk
                                Case "RE"
                                    ' Each "RE" line adds one line ending in CR LF, so several
                                    ' lines under one tag rebuild a multi-line text in file order.
                                    pgC00DemographicsPage.Controls("txtDBF" & ipbA.ToString("00")).Text &= spvDataFromDisk & vbCrLf
                            End Select
                            Exit For
                        End If
                    Next
                End If

            Loop
            xFile.Close()

        Catch ex As Exception
            NonFatalError(sMSG_GetMessageText("FILBM").Replace("<*FN>", sDBFCurrentUserFileName), sMSG_GetMessageText("FILBT"))
            Return False
        Finally
            ' Runs on every exit, including the early Returns after a failed header check, so the
            ' reader is always released.
            If xFile IsNot Nothing Then xFile.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' bPrompt asks before replacing an existing file, bWriteDST writes the record file and reloads
    ''' it, and bWriteCumulative appends one fixed-width line to the cumulative file. Returns False
    ''' if the user declines to overwrite or an exception is caught.
    ''' </summary>
    Private Function bpvDBFSaveData(Optional ByVal bPrompt As Boolean = True, Optional bWriteCumulative As Boolean = False, Optional bWriteDST As Boolean = True) As Boolean
        Dim bSuccess As Boolean
        Dim spvCumulativeLine As String                    'Data for cumulative file
        Dim spvRepeaterTrim As String                  'Data without carriage return line feeds
        Dim spvDigitSpanTest As String                 'temporary variable for parsing
        Dim swCumulative As StreamWriter
        Dim xFile As StreamWriter = Nothing
        Dim ipdRepeatedLine As Integer
        Dim ipdCRLFPos As Integer

        Dim spvTestSeries As String
        Dim ipvDigitSpanSeriesLength As Integer
        Dim ipvDigitSpanItems As Integer

        'Fix for the Test Summary version
        spvCumulativeLine = ""
        ' The number of tests comes from the NTEST message text and bounds the cumulative slot
        ' loop below.
        ipbNTests = CInt(sMSG_GetMessageText("NTEST"))
        ' Applies the same override rule as UpdateFileName, so the save targets the external name
        ' when there is one.
        If Len(Trim(spvDBFCurrentExternalFileName)) > 0 And spvDBFCurrentExternalFileName <> spvDBFCurrentUserFileName Then
            spvDBFCurrentUserFileName = spvDBFCurrentExternalFileName
        End If


        Try
            If bPrompt = True Then
                If My.Computer.FileSystem.FileExists(spvDBFCurrentUserFileName) = True Then
                    ' Answering No returns False with nothing written.
                    If MsgBox(sMSG_GetMessageText("FILEM").Replace("<*FN*>", spvDBFCurrentUserFileName), MsgBoxStyle.YesNo, sMSG_GetMessageText("FILET")) = MsgBoxResult.No Then Return False
                End If
            End If
            If bWriteDST = True Then
                ' Append is False, so an existing file is replaced.
                xFile = New StreamWriter(spvDBFCurrentUserFileName, False)
                xFile.WriteLine("<?xml version=""1.0""?>")
                xFile.WriteLine(sMSG_GetMessageText("DSTG1"))
                For ipbX As Integer = 1 To ipvNumberOfDBFItems
                    Select Case spvDBFTypes(ipbX)
                        ' Each element is written as " <NAME> value </NAME>" on its own line, the
                        ' form bpvDBFLoadData reads back by tag name.
                        Case "TX", "NT", "FN", "DT", "RO"
                            If spvDBFVNames(ipbX) = "FileVers" Then
                                ' The file version item ignores the screen and writes the DSVER
                                ' message text with "<*Version>" replaced by the program version.
                                xFile.WriteLine(" <" & spvDBFVNames(ipbX) & "> " & sMSG_GetMessageText("DSVER").Replace("<*Version>", spvDigitSpanProgramVersion) & " </" & spvDBFVNames(ipbX) & ">")
                            Else
                                xFile.WriteLine(" <" & spvDBFVNames(ipbX) & "> " & pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text & " </" & spvDBFVNames(ipbX) & ">")
                            End If
                        Case "CB"
                            xFile.WriteLine(" <" & spvDBFVNames(ipbX) & "> " & pgC00DemographicsPage.Controls("cboDBF" & ipbX.ToString("00")).Text & " </" & spvDBFVNames(ipbX) & ">")
                        Case "RE"
                            spvDigitSpanTest = pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text
                            ' A repeated item's first element is its score summary from
                            ' spvScoreTests, or "Scores: " when that returns "Error"; its item
                            ' lines follow under the same tag.
                            spvTestSeries = spvScoreTests(spvDigitSpanTest)
                            If spvTestSeries = "Error" Then spvTestSeries = "Scores: "
                            xFile.WriteLine(" <" & spvDBFVNames(ipbX) & "> " & spvTestSeries & " </" & spvDBFVNames(ipbX) & ">")

                            spvDigitSpanTest = pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text
                            ' Each pass strips any leading "Scores:" lines, which appear after a
                            ' reload because the summary is read back first, then writes the text
                            ' up to the next CR LF. A blank line gives position 0 and is dropped,
                            ' as is a final piece with no CR LF. For "Scores: x", CR LF, "0101
                            ' abc", CR LF, the loop runs twice and writes one element holding
                            ' "0101 abc".
                            For ipbA As Integer = 1 To ipvCountCRLF(spvDigitSpanTest)
                                Do While Microsoft.VisualBasic.Left(spvDigitSpanTest & Space(7), 7) = "Scores:"
                                    spvDigitSpanTest = Mid(spvDigitSpanTest, InStr(spvDigitSpanTest, vbCrLf) + 2)
                                Loop
                                ipdCRLFPos = InStr(spvDigitSpanTest, vbCrLf) - 1        'position of the carriage return line feed
                                If ipdCRLFPos > 0 Then
                                    xFile.WriteLine(" <" & spvDBFVNames(ipbX) & "> " & Microsoft.VisualBasic.Left(spvDigitSpanTest, ipdCRLFPos) & " </" & spvDBFVNames(ipbX) & ">")
                                End If
                                spvDigitSpanTest = Mid(spvDigitSpanTest & Space(1), ipdCRLFPos + 3)
                            Next ipbA
                    End Select
                Next
                ' This closing tag line is what ends bpvDBFLoadData's read loop.
                If bWriteDST = True Then xFile.WriteLine(sMSG_GetMessageText("DSTG2"))
                If bWriteDST = True Then xFile.Close()

                'Load it back up. 
                bSuccess = bpvDBFLoadData(spvDBFCurrentUserFileName)
                If bSuccess = False Then
                    FatalError(sMSG_GetMessageText("FE006"), sMSG_GetMessageText("TI006"))
                End If
            End If

            If bWriteCumulative = True Then
                spvCumulativeLine = ""
                For ipbX As Integer = 1 To ipvNumberOfDBFItems
                    Select Case spvDBFTypes(ipbX)
                        Case "TX", "NT", "FN", "DT", "RO"
                            If spvDBFVNames(ipbX) = "FileVers" Then
                                ' The cumulative line is fixed-width with "|" separators; the
                                ' version takes 10 characters.
                                spvCumulativeLine &= spvDigitSpanProgramVersion.PadRight(10) & "|"
                            Else
                                If spvDBFVNames(ipbX) = "FILENAME" Then
                                    ' The file name column is always exactly 80 characters: longer
                                    ' names keep their last 80 and shorter ones are padded.
                                    If pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text.Length > 80 Then
                                        spvCumulativeLine &= Microsoft.VisualBasic.Right(pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text, 80) & "|"
                                    Else
                                        spvCumulativeLine &= pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text.PadRight(80) & "|"
                                    End If
                                Else
                                    ' Other fields are padded to the item's length value. PadRight
                                    ' never truncates, so longer text keeps its full length, and a
                                    ' length that Val reads as 0 adds no padding.
                                    spvCumulativeLine &= pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text.PadRight(Val(spvDBFLens(ipbX))) & "|"
                                End If
                            End If
                        Case "CB"
                            spvCumulativeLine &= pgC00DemographicsPage.Controls("cboDBF" & ipbX.ToString("00")).Text.PadRight(Val(spvDBFLens(ipbX))) & "|"
                        Case "RE"
                            ipdRepeatedLine = 0
                            spvDigitSpanTest = pgC00DemographicsPage.Controls("txtDBF" & ipbX.ToString("00")).Text
                            spvTestSeries = spvScoreTests(spvDigitSpanTest)
                            If spvTestSeries = "Error" Then spvTestSeries = "Scores: "
                            ' The "Scores:" summary read back from the saved record is not an item,
                            ' as in the .DST above.
                            Do While Microsoft.VisualBasic.Left(spvDigitSpanTest & Space(7), 7) = "Scores:"
                                spvDigitSpanTest = Mid(spvDigitSpanTest, InStr(spvDigitSpanTest, vbCrLf) + 2)
                            Loop
                            ' A leading CR LF makes every slot, the first included, start by
                            ' finding a CR LF and then looking at the line after it.
                            spvDigitSpanTest = vbCrLf & spvDigitSpanTest
                            ' For test n, the first digit of the "nRSNI" message text plus one
                            ' gives the number of series, and the first digit of "nRSNT" gives the
                            ' items per series; each item slot becomes one column.
                            For ipbtNum As Integer = 1 To ipbNTests
                                ipvDigitSpanSeriesLength = Val(Microsoft.VisualBasic.Left(sMSG_GetMessageText(Format(ipbtNum, "0") & "RSNI"), 1))
                                For ipbThisSeries As Integer = 1 To ipvDigitSpanSeriesLength + 1
                                    ipvDigitSpanItems = Val(Microsoft.VisualBasic.Left(sMSG_GetMessageText(Format(ipbtNum, "0") & "RSNT"), 1))
                                    For ipbThisItem As Integer = 1 To ipvDigitSpanItems
                                        ipdCRLFPos = InStr(spvDigitSpanTest, vbCrLf)
                                        If ipdCRLFPos > 0 Then
                                            ipdRepeatedLine = ipdRepeatedLine + 1
                                            ' Because the text starts with CR LF, the first slot
                                            ' always reaches here. The score summary, cut or
                                            ' padded to 60 characters, is therefore written once
                                            ' per repeated item, ahead of its slots.
                                            If ipdRepeatedLine = 1 Then
                                                spvRepeaterTrim = Microsoft.VisualBasic.Left(spvTestSeries & Space(60), 60)
                                                spvCumulativeLine &= spvRepeaterTrim & "|"          'copy the score string
                                            End If
                                            spvDigitSpanTest = Mid(spvDigitSpanTest, ipdCRLFPos + 2)
                                            ' If the next line's two-digit prefix exceeds the
                                            ' current test number, it belongs to a later test; if
                                            ' nothing is left, there are no more lines. Either way
                                            ' the slot gets a placeholder and the CR LF is put
                                            ' back, so the same line is tried again for the next
                                            ' slot.
                                            If Val(Microsoft.VisualBasic.Left(spvDigitSpanTest, 2)) > ipbtNum Or Len(spvDigitSpanTest) = 0 Then
                                                ' The placeholder is the test, series and item
                                                ' numbers in two digits each, plus 39 spaces, making
                                                ' 45 characters like a real slot; test 2, series 3,
                                                ' item 1 gives "020301".
                                                spvCumulativeLine &= Format(ipbtNum, "00") & Format(ipbThisSeries, "00") & Format(ipbThisItem, "00") & Space(39) & "|"
                                                spvDigitSpanTest = vbCrLf & spvDigitSpanTest
                                            Else
                                                ' A matching line is cut or padded to 45 characters.
                                                spvRepeaterTrim = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Left(spvDigitSpanTest, InStr(spvDigitSpanTest, vbCrLf) - 1) & Space(45), 45)
                                                spvCumulativeLine &= spvRepeaterTrim & "|"
                                            End If
                                        Else
                                            spvCumulativeLine &= Format(ipbtNum, "00") & Format(ipbThisSeries, "00") & Format(ipbThisItem, "00") & Space(39) & "|"
                                            spvDigitSpanTest = vbCrLf & spvDigitSpanTest
                                        End If
                                    Next ipbThisItem

                                Next ipbThisSeries

                            Next ipbtNum

                    End Select
                Next
            End If

        Catch ex As Exception
            ' Any exception while writing or building the line closes the record file, reports the
            ' file name with the exception text and returns False, so no cumulative line is
            ' appended.
            If xFile IsNot Nothing Then xFile.Close()
            MsgBox(sMSG_GetMessageText("WRTEM").Replace("<*FN*>", spvDBFCurrentUserFileName) & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, sMSG_GetMessageText("WRTET"))
            Return False
        End Try

        ' The cumulative file is opened for append and gets one line per save; this step is
        ' outside the Try, so a failure here is not reported by the message above.
        If bWriteCumulative = True Then
            swCumulative = New StreamWriter(spvDBFCurrentCumulativeFile, True)
            swCumulative.WriteLine(spvCumulativeLine)
            swCumulative.Close()
        End If
        Return True

    End Function

End Class
