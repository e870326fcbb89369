Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    '
    '
    '
    '
    '
    '
    ' Beginning of Data Encryption/Decryption
    Private Const sENC_EscapeForCR As String = "##1234##"
    ''' <summary>
    ''' Encrypt replaces an output character that is LF, CR or Chr(26) with one of these tokens, and
    ''' Decrypt turns the token back before undoing the XOR. Decrypt reads a window as wide as
    ''' sENC_EscapeForCR, so all three tokens must keep the same length.
    ''' </summary>
    Private Const sENC_EscapeForEOF As String = "##1236##"
    Private Const sENC_EscapeForLF As String = "##1235##"
    '
    ' End of Data Encryption/Decryption
    '
    Private Const sINI_Line As String = "Line"
    ''' <summary>
    ''' These select what sINI_GetINIValue returns from the line it matches: the whole line, the
    ''' bracketed key, the key without brackets, or the text after "=".
    ''' </summary>
    Private Const sINI_Key As String = "Key"
    Private Const sINI_KeyValue As String = "KeyValue"
    Private Const sINI_Value As String = "Value"
    '
    '

    ' constants used to process msg strings into windows messages
    Private Const spvcMSGs As String = "<MSG>"
    ''' <summary>
    ''' A message starts on a line containing the opening marker and ends on a line containing this
    ''' one, so one message can span several lines of the message file.
    ''' </summary>
    Private Const spvcMSGe As String = "</MSG>"
    '

    Private Function sMSG_GetMessageText(ByVal sMsgName As String) As String
        ' Messages are found by prefix. The first loaded entry whose start equals sMsgName wins,
        ' so a short name also matches a longer entry that begins with it.
        Dim sMessage As String = Nothing
        Dim iMsg As Integer
        For iMsg = 1 To ipvMSG_NMessages
            If Strings.Left(spvMSG_SystemMessages(iMsg), Len(sMsgName)) = sMsgName Then
                ' Skips the name and one separator character, so an entry "NTEST=8" gives "8".
                ' Each "\\" in the text becomes a CR LF line break.
                sMessage = Mid(spvMSG_SystemMessages(iMsg), Len(sMsgName) + 2).Replace("\\", vbCrLf)
                Return sMessage
            End If
        Next
        ' An unknown name ends the whole program through End, so callers never receive Nothing and
        ' the Return below is never reached.
        MsgBox("DigitSpan Fatal Error FE002 - Can't Find Message", MsgBoxStyle.Critical, "Code is " & sMsgName)
        End
        Return sMessage
    End Function

    ''' <summary>
    ''' Joins the 49 lines in order into sENC_CypherString and resets iENC_CypherStringStart to 1.
    ''' Element 0 is not used. This must run before sENC_Encrypt or sENC_Decrypt, because both index
    ''' into the joined string.
    ''' </summary>
    Private Sub sENC_FillstrDIGICypherString()
        Dim sCypherLines(49) As String
        sCypherLines(1) = "CYPHER_TEXT_LINE_01"
        sCypherLines(2) = "CYPHER_TEXT_LINE_02"
        sCypherLines(3) = "CYPHER_TEXT_LINE_03"
        sCypherLines(4) = "CYPHER_TEXT_LINE_04"
        sCypherLines(5) = "CYPHER_TEXT_LINE_05"
        sCypherLines(6) = "CYPHER_TEXT_LINE_06"
        sCypherLines(7) = "CYPHER_TEXT_LINE_07"
        sCypherLines(8) = "CYPHER_TEXT_LINE_08"
        sCypherLines(9) = "CYPHER_TEXT_LINE_09"
        sCypherLines(10) = "CYPHER_TEXT_LINE_10"
        sCypherLines(11) = "CYPHER_TEXT_LINE_11"
        sCypherLines(12) = "CYPHER_TEXT_LINE_12"
        sCypherLines(13) = "CYPHER_TEXT_LINE_13"
        sCypherLines(14) = "CYPHER_TEXT_LINE_14"
        sCypherLines(15) = "CYPHER_TEXT_LINE_15"
        sCypherLines(16) = "CYPHER_TEXT_LINE_16"
        sCypherLines(17) = "CYPHER_TEXT_LINE_17"
        sCypherLines(18) = "CYPHER_TEXT_LINE_18"
        sCypherLines(19) = "CYPHER_TEXT_LINE_19"
        sCypherLines(20) = "CYPHER_TEXT_LINE_20"
        sCypherLines(21) = "CYPHER_TEXT_LINE_21"
        sCypherLines(22) = "CYPHER_TEXT_LINE_22"
        sCypherLines(23) = "CYPHER_TEXT_LINE_23"
        sCypherLines(24) = "CYPHER_TEXT_LINE_24"
        sCypherLines(25) = "CYPHER_TEXT_LINE_25"
        sCypherLines(26) = "CYPHER_TEXT_LINE_26"
        sCypherLines(27) = "CYPHER_TEXT_LINE_27"
        sCypherLines(28) = "CYPHER_TEXT_LINE_28"
        sCypherLines(29) = "CYPHER_TEXT_LINE_29"
        sCypherLines(30) = "CYPHER_TEXT_LINE_30"
        sCypherLines(31) = "CYPHER_TEXT_LINE_31"
        sCypherLines(32) = "CYPHER_TEXT_LINE_32"
        sCypherLines(33) = "CYPHER_TEXT_LINE_33"
        sCypherLines(34) = "CYPHER_TEXT_LINE_34"
        sCypherLines(35) = "CYPHER_TEXT_LINE_35"
        sCypherLines(36) = "CYPHER_TEXT_LINE_36"
        sCypherLines(37) = "CYPHER_TEXT_LINE_37"
        sCypherLines(38) = "CYPHER_TEXT_LINE_38"
        sCypherLines(39) = "CYPHER_TEXT_LINE_39"
        sCypherLines(40) = "CYPHER_TEXT_LINE_40"
        sCypherLines(41) = "CYPHER_TEXT_LINE_41"
        sCypherLines(42) = "CYPHER_TEXT_LINE_42"
        sCypherLines(43) = "CYPHER_TEXT_LINE_43"
        sCypherLines(44) = "CYPHER_TEXT_LINE_44"
        sCypherLines(45) = "CYPHER_TEXT_LINE_45"
        sCypherLines(46) = "CYPHER_TEXT_LINE_46"
        sCypherLines(47) = "CYPHER_TEXT_LINE_47"
        sCypherLines(48) = "CYPHER_TEXT_LINE_48"
        sCypherLines(49) = "CYPHER_TEXT_LINE_49"
        sENC_CypherString = ""
        iENC_CypherStringStart = 1
        Dim iLine As Integer
        For iLine = 1 To 49
            sENC_CypherString &= sCypherLines(iLine)
        Next
    End Sub

    ''' <summary>
    ''' Text is treated as encrypted only when it starts with "(nnnn)", four digits in parentheses.
    ''' Any other text is returned unchanged. The digits give the starting position in
    ''' sENC_CypherString, so decryption needs none of the shared state that encryption moves on.
    ''' </summary>
    Private Function sENC_Decrypt(ByVal sAnyString As String) As String
        Dim iKeyOffset, iCypherPos, iPos, iStep As Integer
        Dim sDecoded, sChar, sResult As String
        ' Padding with six spaces lets these Substring checks run on strings shorter than six
        ' characters without throwing.
        If Not ((sAnyString & Space(6)).Substring(0, 1) = "(" And (sAnyString & Space(6)).Substring(5, 1) = ")" And IsNumeric((sAnyString & Space(6)).Substring(1, 4))) Then
            sResult = sAnyString
        Else
            iCypherPos = CInt(Val(Mid(sAnyString, 2, 4)))
            sDecoded = ""
            ' The payload starts at character 7, just after the six-character "(nnnn)" prefix.
            iPos = 7
            Do While iPos <= Len(sAnyString)
                iStep = 1
                ' Reads an eight-character window, padded so it stays full width near the end of
                ' the string, and compares it with the three escape tokens.
                sChar = Mid(sAnyString & Space(Len(sENC_EscapeForCR)), iPos, Len(sENC_EscapeForCR))
                Select Case sChar
                    Case sENC_EscapeForLF
                        sChar = vbLf
                        iStep = Len(sENC_EscapeForLF)
                    Case sENC_EscapeForCR
                        sChar = vbCr
                        iStep = Len(sENC_EscapeForCR)
                    Case sENC_EscapeForEOF
                        sChar = Chr(26)
                        iStep = Len(sENC_EscapeForEOF)
                End Select
                ' The same offset of 127 is added in sENC_Encrypt, so XOR with the same key
                ' character undoes the encryption.
                iKeyOffset = 127
                sChar = CStr(Chr(Asc(Mid(sChar, 1, 1)) Xor (Asc(Mid(sENC_CypherString, iCypherPos, 1)) + iKeyOffset)))
                sDecoded &= sChar
                iCypherPos += 1
                ' The key position wraps back to 1 after the last character of sENC_CypherString,
                ' as it does in sENC_Encrypt.
                If iCypherPos > Len(sENC_CypherString) Then
                    iCypherPos = 1
                End If
                ' Moves on by 1 for an ordinary character or by the token length after an escape,
                ' so each token decodes to exactly one character.
                iPos += iStep
            Loop
            sResult = sDecoded
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' The "(nnnn)" prefix records the shared key position at the start, and each character then
    ''' moves that position on by one. For example, start 1 and input "ab" give "(0001)" plus two
    ''' characters, and the next call starts at 3. Successive calls therefore continue through the
    ''' key instead of reusing it.
    ''' </summary>
    Private Function sENC_Encrypt(ByVal sAnyString As String) As String
        Dim iPos, iKeyOffset As Integer
        Dim sChar, sResult, sEncoded As String
        Dim sStart As String = Format(iENC_CypherStringStart, "0000")
        iKeyOffset = 127
        sEncoded = "(" & sStart & ")"
        For iPos = 1 To Len(sAnyString)
            sChar = CStr(Chr(Asc(Mid(sAnyString, iPos, 1)) Xor (Asc(Mid(sENC_CypherString, iENC_CypherStringStart, 1)) + iKeyOffset)))
            ' XOR output that is LF, CR or Chr(26) is replaced by a token, so the encrypted value
            ' stays on one line when written to the INI file.
            Select Case sChar
                Case vbLf
                    sChar = sENC_EscapeForLF
                Case vbCr
                    sChar = sENC_EscapeForCR
                Case Chr(26)
                    sChar = sENC_EscapeForEOF
            End Select
            sEncoded &= sChar
            iENC_CypherStringStart += 1
            If iENC_CypherStringStart > Len(sENC_CypherString) Then
                iENC_CypherStringStart = 1
            End If
        Next
        sResult = sEncoded
        Return sResult
    End Function

    ''' <summary>
    ''' Checks the ReadOnly attribute of the application directory in spvCurPath.
    ''' </summary>
    Private Function bpbDetermineIfApplicationDriveIsReadOnly() As Boolean
        Return (My.Computer.FileSystem.GetDirectoryInfo(spvCurPath).Attributes And System.IO.FileAttributes.ReadOnly) <> 0
    End Function

    ''' <summary>
    ''' The INI file is opened on each call and scanned until the first line that contains sINIKey
    ''' anywhere in it. For "[ClientDataPath]=D:\Data", Value mode gives "D:\Data", Key mode gives
    ''' "[ClientDataPath]" and KeyValue mode gives "ClientDataPath". A key that is not found, or an
    ''' unknown mode, gives "".
    ''' </summary>
    Private Function sINI_GetINIValue(ByVal sINIKey As String, ByVal sReturnWhat As String) As String
        Dim sResult As String
        Dim srINI As New System.IO.StreamReader(sINI_CurrentINIFullFileName)
        Do While Not srINI.EndOfStream
            Dim sLine As String = srINI.ReadLine()
            If sLine.IndexOf(sINIKey) > -1 Then
                Select Case sReturnWhat
                    Case sINI_Line
                        sResult = sLine
                    Case sINI_Key
                        sResult = sLine.Substring(0, sLine.IndexOf("]") + 1)
                    Case sINI_KeyValue
                        ' KeyValue mode needs a "]" in the matched line, because IndexOf returns
                        ' -1 without one and Substring then throws.
                        sResult = sLine.Substring(1, sLine.IndexOf("]") - 1)
                    Case sINI_Value
                        sResult = sLine.Substring(sLine.IndexOf("=") + 1)
                    Case Else
                        sResult = ""
                End Select
                srINI.Close()
                srINI.Dispose()
                Return sResult
            End If
        Loop
        sResult = ""
        srINI.Close()
        srINI.Dispose()
        Return sResult
    End Function

    ''' <summary>
    ''' Copies the INI file line by line to a temporary file, writing "sKey=sValue" in place of each
    ''' matching line. When no line matches, that pair is added at the end, and the temporary file
    ''' then replaces the original.
    ''' </summary>
    Private Sub INI_PutINIValue(ByVal sKey As String, ByVal sValue As String)
        Dim bKeyFound As Boolean
        Dim srINI As New System.IO.StreamReader(sINI_CurrentINIFullFileName)
        ' The temporary name keeps the text up to and including the last ".", then adds "TMP". For
        ' example, "DigiSpan.ini" becomes "DigiSpan.TMP".
        Dim swTemp As New System.IO.StreamWriter(Strings.Left(sINI_CurrentINIFullFileName, InStrRev(sINI_CurrentINIFullFileName, ".")) & "TMP")
        bKeyFound = False
        Do While Not srINI.EndOfStream
            Dim sLine As String = srINI.ReadLine()
            ' When both the line and the key contain ":", only the key text before the colon is
            ' matched. So "[UserPass1: ann]" replaces any line containing "[UserPass1", whatever
            ' user name that line held.
            If sLine.IndexOf(":") > -1 And sKey.IndexOf(":") > -1 Then
                If sLine.IndexOf(sKey.Substring(0, sKey.IndexOf(":"))) > -1 Then
                    bKeyFound = True
                    swTemp.WriteLine(sKey & "=" & sValue)
                Else
                    swTemp.WriteLine(sLine)
                End If
            ElseIf sLine.IndexOf(sKey) > -1 Then
                bKeyFound = True
                swTemp.WriteLine(sKey & "=" & sValue)
            Else
                swTemp.WriteLine(sLine)
            End If
        Loop
        ' The reader is closed before DeleteFile, and the writer before RenameFile, because both
        ' files must be released first.
        srINI.Close()
        srINI.Dispose()
        If Not bKeyFound Then
            swTemp.WriteLine(sKey & "=" & sValue)
        End If
        swTemp.Close()
        swTemp.Dispose()
        My.Computer.FileSystem.DeleteFile(sINI_CurrentINIFullFileName)
        My.Computer.FileSystem.RenameFile(Strings.Left(sINI_CurrentINIFullFileName, InStrRev(sINI_CurrentINIFullFileName, ".")) & "TMP", My.Computer.FileSystem.GetName(sINI_CurrentINIFullFileName))
    End Sub

    ''' <summary>
    ''' Applies only when the override setting is exactly "No" and the path is not empty. The path's
    ''' first character is then replaced by the INI file's drive letter. For example, INI
    ''' "E:\App\x.ini" and "C:\Data" give "E:\Data".
    ''' </summary>
    Private Function spvAdjustDriveLetter(ByVal sAnyPath As String) As String
        If spvOverrideApplicationDriveAdjustment = "No" AndAlso sAnyPath.Length > 0 AndAlso sAnyPath.Substring(0, 1) <> spvCurFullINIFileName.Substring(0, 1) Then
            sAnyPath = spvCurFullINIFileName.Substring(0, 1) & sAnyPath.Substring(1)
        End If
        Return sAnyPath
    End Function

    ''' <summary>
    ''' The override setting is read before the path settings, because spvAdjustDriveLetter depends
    ''' on it. Settings whose keys are missing come back as "".
    ''' </summary>
    Private Sub ProcessINIFile()
        spvDigitSpanProgramVersion = sINI_GetINIValue("[ProgramVersion]", sINI_Value)
        spvOverrideApplicationDriveAdjustment = sINI_GetINIValue("[OverrideApplicationDriveAdjustment]", sINI_Value)
        spvClientDataPath = spvAdjustDriveLetter(sINI_GetINIValue("[ClientDataPath]", sINI_Value))
        spvSavedReportsPath = spvAdjustDriveLetter(sINI_GetINIValue("[SavedReportsPath]", sINI_Value))
        spvCumulativeResultsFile = spvAdjustDriveLetter(sINI_GetINIValue("[CumulativeResultsFile]", sINI_Value))
        spvWriteToCumulativeResultsFile = sINI_GetINIValue("[WriteToCumulativeResultsFile]", sINI_Value)
        spvBatchProcessingPath = spvAdjustDriveLetter(sINI_GetINIValue("[BatchProcessingPath]", sINI_Value))
        spvEnableBatchProcessingOption = sINI_GetINIValue("[EnableBatchProcessingOption]", sINI_Value)
        spvWaveSoundsPath = spvAdjustDriveLetter(sINI_GetINIValue("[WaveSoundsPath]", sINI_Value))
        spvAlsoSpeakInstructions = sINI_GetINIValue("[AlsoSpeakInstructions]", sINI_Value)
        ' Whole lines are passed for the user entries, because spvDecryptPassword needs the tag,
        ' the name and the password. Reading an entry can also rewrite the INI file.
        spvUsernamesAndPasswords(1) = spvDecryptPassword(sINI_GetINIValue("[UserPass1:", sINI_Line))
        spvUsernamesAndPasswords(2) = spvDecryptPassword(sINI_GetINIValue("[UserPass2:", sINI_Line))
        spvUsernamesAndPasswords(3) = spvDecryptPassword(sINI_GetINIValue("[UserPass3:", sINI_Line))
        spvUsernamesAndPasswords(4) = spvDecryptPassword(sINI_GetINIValue("[UserPass4:", sINI_Line))
        spvUsernamesAndPasswords(5) = spvDecryptPassword(sINI_GetINIValue("[UserPass5:", sINI_Line))
    End Sub

    ''' <summary>
    ''' Parses "[Tag: Name]=Password" and returns the same form with the plaintext password. An
    ''' empty line gives "".
    ''' </summary>
    Private Function spvDecryptPassword(ByVal sUserPassLine As String) As String
        If sUserPassLine = "" Then Return ""
        ' The tag is the text between "[" and the first ":". The name is the trimmed text between
        ' that colon and "]".
        Dim sUserTag As String = sUserPassLine.Substring(1, sUserPassLine.IndexOf(":") - 1)
        Dim sUserName As String = Trim(sUserPassLine.Substring(sUserPassLine.IndexOf(":") + 1, sUserPassLine.IndexOf("]") - sUserPassLine.IndexOf(":") - 1))
        Dim sPassword As String = sUserPassLine.Substring(sUserPassLine.IndexOf("=") + 1)
        Dim sEncrypted As String
        ' A password already in "(nnnn)" form is decrypted.
        If (sPassword & Space(6)).Substring(0, 1) = "(" And (sPassword & Space(6)).Substring(5, 1) = ")" And IsNumeric((sPassword & Space(6)).Substring(1, 4)) Then
            If Len(Trim(sPassword)) > 0 And Not sPassword = "None" Then
                sPassword = sENC_Decrypt(sPassword)
            End If
        Else
            ' A plaintext password is encrypted and written back, so the file holds only encrypted
            ' values after the first read. An empty password or "None" is stored as "None". For
            ' example, "[UserPass1: ann]=x" is saved encrypted and still returns "=x".
            sEncrypted = "None"
            If Len(Trim(sPassword)) > 0 And Not sPassword = "None" Then
                sEncrypted = sENC_Encrypt(sPassword)
            End If
            Me.INI_PutINIValue("[" & sUserTag & ": " & sUserName & "]", sEncrypted)
        End If
        Return "[" & sUserTag & ": " & sUserName & "]=" & sPassword
    End Function

    ''' <summary>
    ''' Shows the message, then End stops the program at once.
    ''' </summary>
    Public Sub FatalError(ByRef strErr1 As String, ByRef strErr2 As String)
        MsgBox(strErr1, MsgBoxStyle.Critical, strErr2)
        End
    End Sub

    ''' <summary>
    ''' Shows the same kind of message as FatalError but lets the program continue.
    ''' </summary>
    Public Sub NonFatalError(ByRef strErr1 As String, ByRef strErr2 As String)
        MsgBox(strErr1, MsgBoxStyle.Critical, strErr2)
    End Sub

    ''' <summary>
    ''' Fills spvMSG_SystemMessages from index 1 and sets ipvMSG_NMessages. Continuation lines are
    ''' trimmed and joined with no separator, and lines outside the markers are ignored. A missing
    ''' message file leaves everything unchanged and shows no message, and any exception ends the
    ''' program.
    ''' </summary>
    Private Sub ReadMessageFile()
        Dim bInMessage As Boolean = False
        Dim sLine As String
        Dim srMessages As System.IO.StreamReader
        Try
            If My.Computer.FileSystem.FileExists(spvCurFullMessageFile) Then
                srMessages = New System.IO.StreamReader(spvCurFullMessageFile)
                ipvMSG_NMessages = 0
                Do While Not srMessages.EndOfStream
                    sLine = srMessages.ReadLine()
                    If sLine.Contains(spvcMSGs) Then
                        bInMessage = True
                        ipvMSG_NMessages += 1
                        ' The count is raised before this test, so the number of messages that can
                        ' be stored is one less than iMSG_MaxSystemMessages.
                        If ipvMSG_NMessages < iMSG_MaxSystemMessages Then
                            sLine = sLine.Replace(spvcMSGs, "").Trim()
                            spvMSG_SystemMessages(ipvMSG_NMessages) = sLine
                        Else
                            MsgBox("DigitSpan FE003 - Too many messages in message file, limit is " & ipvMSG_NMessages.ToString() & vbCrLf & "Program terminating. Please record this message and report to Dr. Harlow", MsgBoxStyle.Critical, "Unexpected Fatal Error in DigiSpan (FE003 Too many messages in message file")
                            End
                        End If
                        ' A message that opens and closes on one line is stored again without its
                        ' closing marker, and message mode ends.
                        If sLine.Contains(spvcMSGe) Then
                            sLine = sLine.Replace(spvcMSGe, "").Trim()
                            spvMSG_SystemMessages(ipvMSG_NMessages) = sLine
                            bInMessage = False
                        End If
                    Else
                        ' A closing marker on a later line adds that line's remaining text to the
                        ' current message.
                        If sLine.Contains(spvcMSGe) Then
                            sLine = sLine.Replace(spvcMSGe, "").Trim()
                            spvMSG_SystemMessages(ipvMSG_NMessages) &= sLine
                            bInMessage = False
                        ElseIf bInMessage Then
                            spvMSG_SystemMessages(ipvMSG_NMessages) &= sLine.Trim()
                        End If
                    End If
                Loop
                srMessages.Close()
            End If
        Catch ex As Exception
            MsgBox("DigitSpan VB Reports Error " & Str(Err.Number) & vbCrLf & " In ReadMessageFile. Message is" & vbCrLf & Err.Description & vbCrLf & "Please record this message and report to Dr. Harlow", MsgBoxStyle.Critical, "Unexpected Fatal Error in EAS - Program will terminate")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Only allowed tab changes go through. Tag holds the last allowed tab index, and the selection
    ''' is set back to it when a change is refused. The comparisons depend on the numeric order of
    ''' the ipvDBFCurrentContext values.
    ''' </summary>
    Private Sub TabCtlDigitSpanTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCtlDigitSpanTest.Click
        ' While a test is running, every click sends the user back to tab 3.
        If epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_7_GivingTest Then
            TabCtlDigitSpanTest.SelectedIndex = 3
            TabCtlDigitSpanTest.Tag = 3
            Exit Sub
        End If
        Select Case TabCtlDigitSpanTest.SelectedIndex
            Case 0
                If Not bpvA00ExitOk Then
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                Me.Text = "D I G I - S P A N"
                TabCtlDigitSpanTest.Tag = 0
            Case 1
                ' The login tab is open only before login, and selecting it resets the context to
                ' no selection.
                If epvDBFCurrentContext >= ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram Then
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                pgB00LoginPage.Controls("txtB01Username").Focus()
                epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_0_NoContextSelected
                Me.Text = "D I G I - S P A N"
                TabCtlDigitSpanTest.Tag = 1
            Case 2
                ' Before login, the demographics tab sends the user to tab 0. After login it
                ' resets the context to logged in.
                If epvDBFCurrentContext < ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram Then
                    TabCtlDigitSpanTest.SelectedIndex = 0
                    Exit Sub
                End If
                epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram
                Me.Text = "D I G I - S P A N"
                pgC00DemographicsPage.Controls("txtDBF01").Focus()
                TabCtlDigitSpanTest.Tag = 2
            Case 3
                If epvDBFCurrentContext < ipvDBFCurrentContext.ipvDBF_3_NewRecordInCreation Then
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                ' Contexts between the options screen and waiting for test start block the test
                ' tab with a message: creating a record, editing it, or saving it.
                If epvDBFCurrentContext < ipvDBFCurrentContext.ipvDBF_6_WaitingForTestStart And epvDBFCurrentContext > ipvDBFCurrentContext.ipvDBF_2_OnOptionsScreen Then
                    MsgBox(sMSG_GetMessageText("NOTSM"), MsgBoxStyle.Critical, sMSG_GetMessageText("NOTST"))
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                ' The fields must pass validation, and unsaved data is saved automatically. A
                ' failed save blocks the test.
                If Not bpvDBFValidateDataFields(False) Then
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                If Not bpvDBFCurrentRecordSaved Then
                    lblDataAutoSaved.Top = Me.Top - (Me.Height - lblDataAutoSaved.Height / 2) / 2
                    lblDataAutoSaved.Left = Me.Left - (Me.Width - lblDataAutoSaved.Width / 2) / 2
                    lblDataAutoSaved.Visible = True
                    If Not bpvDBFSaveData(True, True, False) Then
                        TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                        Exit Sub
                    End If
                    ' Keeps the auto-save notice visible for two seconds before it is hidden.
                    System.Threading.Thread.Sleep(2000)
                    lblDataAutoSaved.Visible = False
                End If
                Beep()
                ' Cancel lays out the instructions panel and returns to tab 2 without starting the
                ' test.
                If MsgBox(sMSG_GetMessageText("REDGM"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("REDGT")) = MsgBoxResult.Cancel Then
                    txtD01InstructionsPanel.Top = pgD00DigitSpanTest.Height / 10
                    txtD01InstructionsPanel.Width = pgD00DigitSpanTest.Width / 2
                    txtD01InstructionsPanel.Left = pgD00DigitSpanTest.Width / 2 - txtD01InstructionsPanel.Width / 2
                    txtD01InstructionsPanel.Height = pgD00DigitSpanTest.Height / 3
                    txtD01InstructionsPanel.Text = ""
                    TabCtlDigitSpanTest.Tag = 2
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                txtD01InstructionsPanel.Top = pgD00DigitSpanTest.Height / 10
                txtD01InstructionsPanel.Width = pgD00DigitSpanTest.Width / 2
                txtD01InstructionsPanel.Left = pgD00DigitSpanTest.Width / 2 - txtD01InstructionsPanel.Width / 2
                txtD01InstructionsPanel.Height = pgD00DigitSpanTest.Height / 3
                txtD01InstructionsPanel.Text = ""
                TabCtlDigitSpanTest.Tag = 2
                ' The context is set before the test begins, so tab clicks during
                ' AdministerDigiSpanTest send the user back to tab 3.
                epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_7_GivingTest
                AdministerDigiSpanTest()
            Case 4
                ' The options list is blocked before login and while a record is being created,
                ' edited or saved.
                If epvDBFCurrentContext < ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram Or epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_3_NewRecordInCreation Or epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_4_EditingOnScreen Or epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_5_SavingRecord Then
                    TabCtlDigitSpanTest.SelectedIndex = CInt(TabCtlDigitSpanTest.Tag)
                    Exit Sub
                End If
                Me.Text = "D I G I - S P A N"
                TabCtlDigitSpanTest.Tag = 4
                With txtE01CurrentOptionsList
                    ' Lists the version, the paths and the settings read from the INI file, plus
                    ' the current user name and password.
                    .Text = "Program Version " & spvDigitSpanProgramVersion & _
                        vbCrLf & "Current Options " & vbCrLf & "CurDrive = " & spvCurDrive & _
                        vbCrLf & "CurPath = " & spvCurPath & _
                        vbCrLf & "INI File = " & spvCurFullINIFileName & _
                        vbCrLf & "Message File = " & spvCurFullMessageFile & _
                        vbCrLf & "Username = " & spvCurrentUsername & _
                        vbCrLf & "Password = " & spvCurrentPassword & _
                        vbCrLf & "Data Path = " & spvClientDataPath & _
                        vbCrLf & "Results File = " & spvCumulativeResultsFile & _
                        vbCrLf & "Override Drives = " & spvOverrideApplicationDriveAdjustment & _
                        vbCrLf & "Report Path = " & spvSavedReportsPath & _
                        vbCrLf & "Write Cummulative = " & spvWriteToCumulativeResultsFile & _
                        vbCrLf & "Batch Path = " & spvBatchProcessingPath & _
                        vbCrLf & "Enable Batch P = " & spvEnableBatchProcessingOption & _
                        vbCrLf & "Sound Path = " & spvWaveSoundsPath & _
                        vbCrLf & "Speak Instructions = " & spvAlsoSpeakInstructions
                End With
        End Select
    End Sub

    Private Sub btnA01ExitDigitSpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnA01ExitDigitSpan.Click
        ' The flag is set before Close, which raises the form's closing events, so it is already
        ' set when they run.
        bpvA01ExitButtonPressed = True
        Close()
    End Sub

    Private Sub btnB03ClickToLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnB03ClickToLogin.Click
        ' The whole login check is handled by ProcessLogin.
        ProcessLogin()
    End Sub
End Class
