Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    Private Sub DigitSpan_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub DigitSpan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Key presses are ignored unless an answer is being awaited.
        If bpbWaitingForNumberSelection = True Then
            ' Back and Enter pass this filter even though no caption supplies them. Every other
            ' key must be the first character of one of the key captions. UCase makes letter
            ' shortcuts case-insensitive.
            If InStr(UCase(spvAllowedKeyboardKeys), UCase(e.KeyChar)) > 0 Or e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                ' Digits are tested before Help, Next and BackSpace. If a control caption starts
                ' with the same character as a digit caption, the key enters the digit.
                If InStr(UCase(spvAllowedNumberKeys), UCase(e.KeyChar)) > 0 Then
                    UpdateKeyboardDisplay(UCase(e.KeyChar))
                ElseIf UCase(e.KeyChar) = UCase(spvKeyForHelpKey) Then
                    btnD05_Help_Click(sender, e)
                ElseIf UCase(e.KeyChar) = UCase(spvKeyForNextSubtest) Or e.KeyChar = ControlChars.Cr Then
                    btnD05_Next_Click(sender, e)
                ElseIf UCase(e.KeyChar) = UCase(spvKeyForBackSpaceKey) Or e.KeyChar = ControlChars.Back Then
                    btnD05_BackSpace_Click(sender, e)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the form open. During a test, OK lets it close. Outside a test, the
    ''' prompt is skipped only when the exit button set bpvA01ExitButtonPressed.
    ''' </summary>
    Private Sub DigitSpan_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'If no current operation, return back with e.Cancel = False

        If epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_7_GivingTest Then
            'Any type of exit here will cause odd data problems
            If MsgBox(sMSG_GetMessageText("EXUSM"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("EXUST")) = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        Else
            'bpvA01ExitButtonPressed = True will exit now.
            'not giving test so can exit now.
            If Not bpvA01ExitButtonPressed Then
                'no reason to warn not to exit because button not pressed

                ' It was reported that this message was embarrassing: "If the student 
                'hits X after they have hit done and then next screen is a summary sheet with results 
                'and feedback...that message asking them to make sure they are not giving the test to 
                'another student is really embarrassing"

                If MsgBox(sMSG_GetMessageText("A01M1"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("A01T1")) = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    Exit Sub
                End If

            End If
        End If
    End Sub

    Private Sub DigitSpan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCopyrightNotice.Text = "D I G I T - S P A N" & vbCrLf & "Test" & vbCrLf & "Please login by clicking" & vbCrLf & "on the Login Tab above" & vbCrLf & vbCrLf & "(c) Copyright 2013" & vbCrLf & "John Q. Example, PhD"

        CheckForEssentialFiles()

        'If we are here, the INI file read was fine and we can run.
        'We need to determine if the application directory is write-enabled
        bINI_ApplicationDriveIsReadOnly = bpbDetermineIfApplicationDriveIsReadOnly()

        sENC_FillstrDIGICypherString()

        ProcessINIFile()

        'This is necessary to assign a cumulative results file before the Demograhinc record is collected
        spvDBFCurrentCumulativeFile = spvCumulativeResultsFile

        ' This is an exact, case-sensitive match, so any value other than "Yes" hides the button.
        If spvEnableBatchProcessingOption = "Yes" Then
            btnE50ConvertDSTToDAT.Visible = True
        Else
            btnE50ConvertDSTToDAT.Visible = False
        End If

        ' This runs before any of the sMSG_GetMessageText calls below that fill in the screen
        ' text.
        ReadMessageFile()

        ProcessDBFLines()

        Me.WindowState = FormWindowState.Maximized

        'In order for the forms to appear properly in FORM DESIGN, the
        '    user must use the Custom Center Alignment option (highlighted in
        '    yellow).  This form must be centered using the Windows OS settings.
        Me.CenterToScreen()
        ' This centres the tab control inside the maximised form. For a form height of 800 and a
        ' tab height of 600, Top is 100.
        TabCtlDigitSpanTest.Top = (Me.Height - TabCtlDigitSpanTest.Height) / 2
        TabCtlDigitSpanTest.Left = (Me.Width - TabCtlDigitSpanTest.Width) / 2

        pgA00ExitDigitSpanPage.Text = sMSG_GetMessageText("PG0TX")
        btnA01ExitDigitSpan.Text = sMSG_GetMessageText("A01TX")
        btnA01ExitDigitSpan.Enabled = True

        pgB00LoginPage.Text = sMSG_GetMessageText("PG1TX")
        btnB03ClickToLogin.Enabled = False
        btnB03ClickToLogin.BackColor = Color.Lavender
        lblB00LoginText.Text = sMSG_GetMessageText("B00TX")
        lblB01UserName.Text = sMSG_GetMessageText("B01TX")
        lblB02Password.Text = sMSG_GetMessageText("B02TX")
        btnB03ClickToLogin.Text = sMSG_GetMessageText("B03TX")

        Me.Refresh()

        pgC00DemographicsPage.Text = sMSG_GetMessageText("PG2TX")
        btnC01CreateNewRecord.Text = sMSG_GetMessageText("C01TX")
        btnC02LoadSavedRecord.Text = sMSG_GetMessageText("C02TX")
        btnC03SaveCurrentRecord.Text = sMSG_GetMessageText("C03TX")
        dlgC04BrowseForLocation.Title = sMSG_GetMessageText("C04TX")
        btnC04BrowseForFiles.Text = sMSG_GetMessageText("C04TX")
        btnC05CancelRecord.Text = sMSG_GetMessageText("C05TX")

        pgD00DigitSpanTest.Text = sMSG_GetMessageText("PG3TX")
        lblVersionInfo.Text = "Version " & spvDigitSpanProgramVersion & " " & sMSG_GetMessageText("FLVER")

        btnE50ConvertDSTToDAT.Text = sMSG_GetMessageText("E50BT")

        btnD01StartTestV2.Visible = False
        btnD01StartTestV2.Left = txtD01InstructionsPanel.Left
        ' The start button sits 5 pixels below the instructions panel and is just as wide. It
        ' stays hidden at load.
        btnD01StartTestV2.Top = txtD01InstructionsPanel.Top + txtD01InstructionsPanel.Height + 5
        btnD01StartTestV2.Width = txtD01InstructionsPanel.Width

        'To make the digit appear and disappear in the center of the screen make the label
        '    lblD20SingleDigit invisible in the design form and set the start position to (0,0)
        '    all other actions are handled in the form itself
        lblD20SingleDigit.Visible = False
        gbD05Keyboard.Visible = False


        'D05 KEYBOARD
        '============

        'The idea here is to first define the keyboard entirely by
        '    declaring all aspects as if they were independent of each other
        '    in the formDesigner.  Then the exact location of the elements
        '    relative to each other is set here.
        '    The values displayed on the keys are made available in
        '    the ini file so "international" keyboards with just 10
        '    numerical digits can be represented.
        gbD05Keyboard.Left = pgD00DigitSpanTest.Left + 1
        ' The keyboard fills the bottom third of the page. For a page height of 600, Top is 400
        ' and Height is 200. Each Double result is rounded when it is assigned to the Integer
        ' property.
        gbD05Keyboard.Top = pgD00DigitSpanTest.Height / 3 * 2
        gbD05Keyboard.Width = pgD00DigitSpanTest.Width - 2
        gbD05Keyboard.Height = pgD00DigitSpanTest.Height / 3

        'btnD05_1 to btnD05_0
        btnD05_1.Height = (gbD05Keyboard.Height / 2) - 2
        ' There are ten equal columns with a 2 pixel gap. For a width of 1000, each key is 98 wide
        ' and the Left values run 2, 102, 202 up to 902, so the last key ends at 1000.
        btnD05_1.Width = (gbD05Keyboard.Width / 10) - 2
        btnD05_1.Left = 2
        ' The digit keys sit in the lower half of the group, and the control keys use the upper
        ' half at Top 2.
        btnD05_1.Top = (gbD05Keyboard.Height / 2) + 1

        btnD05_2.Height = btnD05_1.Height
        btnD05_2.Width = btnD05_1.Width
        btnD05_2.Left = btnD05_1.Left + btnD05_1.Width + 2
        btnD05_2.Top = btnD05_1.Top

        btnD05_3.Height = btnD05_1.Height
        btnD05_3.Width = btnD05_1.Width
        btnD05_3.Left = btnD05_2.Left + btnD05_1.Width + 2
        btnD05_3.Top = btnD05_1.Top

        btnD05_4.Height = btnD05_1.Height
        btnD05_4.Width = btnD05_1.Width
        btnD05_4.Left = btnD05_3.Left + btnD05_1.Width + 2
        btnD05_4.Top = btnD05_1.Top

        btnD05_5.Height = btnD05_1.Height
        btnD05_5.Width = btnD05_1.Width
        btnD05_5.Left = btnD05_4.Left + btnD05_1.Width + 2
        btnD05_5.Top = btnD05_1.Top

        btnD05_6.Height = btnD05_1.Height
        btnD05_6.Width = btnD05_1.Width
        btnD05_6.Left = btnD05_5.Left + btnD05_1.Width + 2
        btnD05_6.Top = btnD05_1.Top

        btnD05_7.Height = btnD05_1.Height
        btnD05_7.Width = btnD05_1.Width
        btnD05_7.Left = btnD05_6.Left + btnD05_1.Width + 2
        btnD05_7.Top = btnD05_1.Top

        btnD05_8.Height = btnD05_1.Height
        btnD05_8.Width = btnD05_1.Width
        btnD05_8.Left = btnD05_7.Left + btnD05_1.Width + 2
        btnD05_8.Top = btnD05_1.Top

        btnD05_9.Height = btnD05_1.Height
        btnD05_9.Width = btnD05_1.Width
        btnD05_9.Left = btnD05_8.Left + btnD05_1.Width + 2
        btnD05_9.Top = btnD05_1.Top

        btnD05_0.Height = btnD05_1.Height
        btnD05_0.Width = btnD05_1.Width
        btnD05_0.Left = btnD05_9.Left + btnD05_1.Width + 2
        btnD05_0.Top = btnD05_1.Top

        'btnD05_Clear, btnD05_Help, etc... are not declared relative to first element
        btnD05_Clear.Height = btnD05_1.Height
        btnD05_Clear.Width = btnD05_1.Width
        ' Each control key reuses the column of a digit key: Next above 6, Clear above 7,
        ' BackSpace above 8 and Help above 0.
        btnD05_Clear.Left = btnD05_7.Left
        btnD05_Clear.Top = 2

        btnD05_Next.Height = btnD05_1.Height
        btnD05_Next.Width = btnD05_1.Width
        btnD05_Next.Left = btnD05_6.Left
        btnD05_Next.Top = 2

        btnD05_BackSpace.Height = btnD05_1.Height
        btnD05_BackSpace.Width = btnD05_1.Width
        btnD05_BackSpace.Left = btnD05_8.Left
        btnD05_BackSpace.Top = 2

        btnD05_Help.Height = btnD05_1.Height
        btnD05_Help.Width = btnD05_1.Width
        btnD05_Help.Left = btnD05_0.Left
        btnD05_Help.Top = 2

        ' The shortcut lists are rebuilt from the captions, so a change of caption text changes
        ' the accepted keys.
        spvAllowedKeyboardKeys = ""
        spvKeyForHelpKey = ""
        spvKeyForNextSubtest = ""

        'If the keys are put in different spots on the keyboard
        '    this code will ensure that the actual location of the
        '    key matches the phase that actually is printed on the key.
        btnD05_1.Text = sMSG_GetMessageText("D05B1")
        ' Each key caption must be at least one character long, because Substring(0, 1) throws on
        ' an empty text. Only its first character becomes the keyboard shortcut.
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_1.Text.Substring(0, 1)

        btnD05_2.Text = sMSG_GetMessageText("D05B2")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_2.Text.Substring(0, 1)

        btnD05_3.Text = sMSG_GetMessageText("D05B3")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_3.Text.Substring(0, 1)

        btnD05_4.Text = sMSG_GetMessageText("D05B4")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_4.Text.Substring(0, 1)

        btnD05_5.Text = sMSG_GetMessageText("D05B5")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_5.Text.Substring(0, 1)

        btnD05_6.Text = sMSG_GetMessageText("D05B6")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_6.Text.Substring(0, 1)

        btnD05_7.Text = sMSG_GetMessageText("D05B7")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_7.Text.Substring(0, 1)

        btnD05_8.Text = sMSG_GetMessageText("D05B8")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_8.Text.Substring(0, 1)

        btnD05_9.Text = sMSG_GetMessageText("D05B9")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_9.Text.Substring(0, 1)

        btnD05_0.Text = sMSG_GetMessageText("D05B0")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_0.Text.Substring(0, 1)

        ' This copy is taken before the Help, BackSpace and Next characters are appended, so it
        ' holds only the ten digit characters. The Clear caption is never added, so Clear has no
        ' keyboard shortcut.
        spvAllowedNumberKeys = spvAllowedKeyboardKeys
        'Don't need to add the next two keys to the complete listing
        '    because they are not ever printed, except for blanks.

        btnD05_Clear.Text = sMSG_GetMessageText("D05BC")

        btnD05_Help.Text = sMSG_GetMessageText("D05BH")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_Help.Text.Substring(0, 1)
        spvKeyForHelpKey = btnD05_Help.Text.Substring(0, 1)

        btnD05_BackSpace.Text = sMSG_GetMessageText("D05BS")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_BackSpace.Text.Substring(0, 1)
        spvKeyForBackSpaceKey = btnD05_BackSpace.Text.Substring(0, 1)

        btnD05_Next.Text = sMSG_GetMessageText("D05BN")
        spvAllowedKeyboardKeys = spvAllowedKeyboardKeys & btnD05_Next.Text.Substring(0, 1)
        ' This holds a single character only because it was reset to "" above before being
        ' appended to.
        spvKeyForNextSubtest = spvKeyForNextSubtest & btnD05_Next.Text.Substring(0, 1)

        lblD05DisplayArea.Top = 15
        lblD05DisplayArea.Left = btnD05_1.Left
        ' The display area is a third of the keyboard height and a fifth of its width, with its
        ' left edge aligned with the first digit key.
        lblD05DisplayArea.Height = gbD05Keyboard.Height / 3
        lblD05DisplayArea.Width = (gbD05Keyboard.Width / 5)
        lblD05DisplayArea.Visible = True

        pgE00Reports.Text = sMSG_GetMessageText("PG4TX")

        ' With no context selected, closing the form before a test starts goes through the
        ' non-test branch of FormClosing.
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_0_NoContextSelected
        ' The literal placeholder "<*Version>" in the title text is replaced with the program
        ' version.
        Me.Text = sMSG_GetMessageText("DSVER").Replace("<*Version>", spvDigitSpanProgramVersion)
    End Sub

    ''' <summary>
    ''' This strips leading spaces and equal signs only, so " = abc " becomes "abc ". A string made
    ''' only of those characters becomes "", and an empty input comes back unchanged.
    ''' </summary>
    Private Function spvRemoveEqualSignsAndLeadingSpace(ByVal sAnyString As String) As String
        Dim sTempString As String = sAnyString
        'Will return any string without leading = or spaces though
        '   if all characters are equal signs or spaces, the tempstring will be set ''
        If Len(sTempString) > 0 Then
            While InStr(" =", Strings.Left(sTempString, 1)) > 0
                ' The last character is never removed by Mid. Returning "" is how a string made
                ' entirely of spaces and equal signs is ended.
                If Len(sTempString) > 1 Then
                    sTempString = Mid(sTempString, 2)
                Else
                    'return an empty string because the entire string was = or spaces
                    Return ""
                End If
            End While
            Return sTempString
        Else
            'The original string was zero length
            Return sAnyString
        End If

    End Function

    ''' <summary>
    ''' The end tag is built from the start tag, so "&lt;Name&gt;" gives "&lt;/Name&gt;". "Error"
    ''' comes back when either tag is missing from the same line. The match is case-sensitive.
    ''' </summary>
    Private Function spvGetXMLEndTag(ByVal sXMLLine As String) As String
        'Need to make sure that there are no spaces inside the tag.
        '    Just consder a tag that starts and ends with a <>

        Dim sTempEndTag As String
        Dim iAPS_CloseTag As Integer
        Dim sClosingTag As String = spvGetXMLStartTag(sXMLLine)
        If sClosingTag = "Error" Then
            Return "Error"
        End If

        sTempEndTag = "</" & Mid(sClosingTag, 2)
        iAPS_CloseTag = InStr(sXMLLine, sTempEndTag, CompareMethod.Binary)
        If iAPS_CloseTag > 0 Then
            Return sTempEndTag
        Else
            Return "Error"
        End If
    End Function

    ''' <summary>
    ''' "Error" comes back unless a "&lt;" appears before a "&gt;" in the trimmed line.
    ''' </summary>
    Private Function spvGetXMLStartTag(ByVal sXMLLine As String) As String
        'Need to make sure that there are no spaces inside the tag.
        '    Just consder a tag that starts and ends with a <>
        'Return "Error" if no opening tage was detected
        Dim iAPS_OpenTagPos As Integer = InStr(sXMLLine.Trim, "<", CompareMethod.Binary)
        Dim iAPS_CloseTagPos As Integer = InStr(sXMLLine.Trim, ">", CompareMethod.Binary)

        If iAPS_OpenTagPos > 0 And iAPS_CloseTagPos > 0 And iAPS_CloseTagPos > iAPS_OpenTagPos Then
            Return Mid(sXMLLine.Trim, iAPS_OpenTagPos, iAPS_CloseTagPos - iAPS_OpenTagPos + 1)
        Else
            Return "Error"
        End If

    End Function

    ''' <summary>
    ''' "Error" comes back unless both tags are found and the end tag comes after the start tag. The
    ''' search is case-sensitive.
    ''' </summary>
    Private Function spvGetXMLContent(ByVal sXMLTagStart As String, ByVal sXMLTagEnd As String, ByVal sXMLLine As String) As String

        Dim iAPS_CloseTag As Integer
        Dim iAPS_OpenTag As Integer

        Dim sTempXML As String = sXMLLine.Trim

        'Need to make sure that there are no spaces inside the tag.
        '    Just consder a tag that starts and ends with a <>

        iAPS_OpenTag = InStr(sXMLLine.Trim, sXMLTagStart, CompareMethod.Binary)
        iAPS_CloseTag = InStr(sXMLLine.Trim, sXMLTagEnd, CompareMethod.Binary)

        If iAPS_OpenTag > 0 And iAPS_CloseTag > 0 And iAPS_CloseTag > iAPS_OpenTag Then
            Return Mid(sXMLLine.Trim, iAPS_OpenTag + Len(sXMLTagStart) + 1, iAPS_CloseTag - (Len(sXMLTagStart.Trim) + 2 + 1))
        Else
            Return "Error"
        End If

    End Function
End Class
