Option Explicit On 

Imports System.Threading

Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole test on the UI thread: passes, then two conditions per pass, then span
    ''' lengths, then trials at each length. Every wait is a loop that calls DoEvents, so the
    ''' keypad, timer and button handlers run inside this method while it waits. Those handlers
    ''' should only set the flags these loops check.
    ''' </summary>
    Private Sub AdministerDigiSpanTest()
        'THIS SUBROUTINE RUNS THE ENTIRE DIGIT SPAN TEST E2E (WITH EACH TASK CALIBRATED FOR TIMING)

        'DESIGN PHILOSOPHY: THE PROGRESS OF THE TEST BETWEEN TASKS IS BASED ON THE VALUES OF GIVEN VARIABLES 
        '   WITH THE PROGRESS TO THE NEXT VARIABLE CONTROLLED BY INCREMENTS, DECISION STATEMENTS, AND WRAPPED
        '   LOOPS. THE HEADER COMMENTS BELOW DOCUMENT THE USE OF THE VARIABLES.

        Dim iIPV_Strings_Loop_Index_Length As Integer   'NUMBER OF INSTRUCTION LINES TO DISPLAY
        ' Only two setups are distinct here: iteration 1 uses the LS keys and shows instruction
        ' screens, and every later iteration uses the RS keys and can end early.
        Dim iNumOfConditions As Integer = 2    'HOLDS THE NUMBER OF NONE/IMMEDIATE/DELAYED CONDITIONS RUN IN EACH PASS

        Dim bCorrect As Boolean          'FLAG TO KEEP TRACK OF WHETHER WORD WAS CORRECT OR MISSPELLED.   TRUE MEANS Correct.  FALSE MEANS misspelled.

        Dim iTrial As Integer          'COUNTS THE TRIALS AT THE CURRENT SPAN LENGTH
        Dim iSpan As Integer  'THE CURRENT SPAN LENGTH

        Dim iIntertrialTime As Integer = 1   'TIME-ISI BETWEEN WORDS IN MILLISECONDS
        Dim iRecitationTime As Integer = 1   'TIME-ISI BETWEEN WORDS IN MILLISECONDS
        Dim iSAPISpeakerSpeed As Integer = 1        'SPEED FOR SPEAKING WORDS

        Dim iLongestSpan As Integer         'LONGEST SPAN GIVEN IN THIS CONDITION
        Dim iMissedTrials As Integer            'HOLDS THE MISSED TRIALS SO WE CAN DROP OUT OF EACH PASS EARLY IF NEEDED

        'THE INSTRUCTIONS ARE CURRENTLY SET TO END WITH A BUTTON CLICK. THESE INSTRUCTIONS SHOULD BE SPOKEN
        '   ALOUD!
        Dim iPassInt As Integer
        Dim iNUMBER_OF_PASSES As Integer   'COUNTER OF WORD PASSES (BASED ON EXCEL DATA FORMATTING)
        Dim iCharacter As Integer

        Dim iErrorLoopMessageMax As Integer     'NUMBER OF WAIT LOOPS BEFORE THE MESSAGE IS DISPLAYED
        Dim iTrialsPerSpan As Integer = 2
        Dim iInstructionsPanelDefaultFontHeight As Integer
        Dim iWaitLoopsSinceMessage As Integer
        Dim iMsResponseWait As Integer
        Dim iMsPauseLeft As Integer

        Dim sNextTextLookupString As String
        Dim sWordItemToRecite As String
        Dim sCorrectAnswer As String         'THE CORRECT RESPONSE
        Dim sWordItemAnswer As String
        Dim sResultString As String
        Dim dtSaveStarted As DateTime
        Dim dtSaveEnded As DateTime
        Dim dtsSaveDuration As TimeSpan

        Dim objVoice                            'OBJECT TO HANDLE SAPI SPEAKER

        'GIVE THEM PROPER INITIAL VALUES

        iErrorLoopMessageMax = Val(sMSG_GetMessageText("IDLET"))
        iMissedTrials = 0
        objVoice = CreateObject("SAPI.SPVoice")

        'THE SIZE OF THE FONT IN THE INSTRUCTIONS PANEL IS KEY FORM ANY LINE-BY-LINE SETTING OF HEIGHT

        iInstructionsPanelDefaultFontHeight = txtD01InstructionsPanel.Font.Height * 1.25
        'YOU NEED TO SET 'KEYPREVIEW FOR MANY OF THE CUSTOM SUBROUTINES

        Me.KeyPreview = True

        'LOADS A DIFFERENT SET OF BUTTONS USED IN D-PAGE SIMULATION REALTIME RESPONSES

        ProcessScreenButtonPairs("B4")

        ' If NTEST does not start with a number, Val gives 0, no pass runs, and the test goes
        ' straight to the closing screen.
        iNUMBER_OF_PASSES = Val(sMSG_GetMessageText("NTEST"))
        gbD05Keyboard.Visible = False
        txtD01InstructionsPanel.Visible = False
        btnD01StartTestV2.Visible = False
        lblD20SingleDigit.Visible = False
        ' Centers the digit label on the test page. A page width of 800 and a label width of 100
        ' give Left = 350.
        lblD20SingleDigit.Left = (pgD00DigitSpanTest.Width / 2) - (lblD20SingleDigit.Width / 2)
        lblD20SingleDigit.Top = (pgD00DigitSpanTest.Height / 2) - (lblD20SingleDigit.Height / 2)

        ' DINTR sets both the timer interval and the sleeps. It must be at least 1, because a
        ' timer interval below 1 is rejected.
        iIntertrialTime = Val(sMSG_GetMessageText("DINTR"))
        iRecitationTime = Val(sMSG_GetMessageText("DELAY"))    'MILLISECOND DELAY ON SERIAL PRONOUNCATION
        iSAPISpeakerSpeed = Val(sMSG_GetMessageText("WAITS"))  'SAPI-based speaking time for a digit

        ' These three flags are true only for exactly "YES" in upper case. The spoken-instruction
        ' check further down upper-cases its value first.
        bpvShowAsterisks = (sMSG_GetMessageText("SHOW*") = "YES")    'DO WE SHOW THE ASTERISKS WHILE TYPING THE NUMBER ANSWER?
        bpvSayNumbersOutLoud = (sMSG_GetMessageText("SAYNM") = "YES") 'A FLAG TO SPEAK E-PAGE TYPED NUMBER IF TRUE
        bpvShowNumbersOnScreens = (sMSG_GetMessageText("SHOWD") = "YES") 'A FLAG TO SHOW DIGITS AS THEY ARE PLAYED - OR NOT

        'THESE ARE THE NEW GENERALIZED INSTRUCTIONS CONTROLLING THE TEST

        spvResults(0, 0, 0) = "000"
        Dim iCondition As Integer
        For iPassInt = 1 To iNUMBER_OF_PASSES   'THIS REFERS TO FIXED CONDITIONs OF DigitS COUNTS
            ' Builds the key for the pass, so pass 1 gives "1H".
            ProcessScreenButtonPairs(Format(iPassInt, "0") & "H")
            txtD01InstructionsPanel.Visible = False
            btnD01StartTestV2.Visible = False

            For iCondition = 1 To iNumOfConditions 'NONE, IMM, DEL  TRIES
                'SETUP VARIABLES FOR NONE, IMMEDIATE RECALL AND DELAYED RECALL EXECUTIONS

                If iCondition = 1 Then  'NONE TASK
                    ' Only the first character of each setting is read, so spans and trials per
                    ' span range from 0 to 9. A value of 0 skips the loop entirely.
                    iLongestSpan = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "LSNI"), 1))
                    iTrialsPerSpan = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "LSNT"), 1))
                Else
                    iLongestSpan = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "RSNI"), 1))
                    iTrialsPerSpan = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "RSNT"), 1))
                End If

                ' This runs at the start of every condition, so the pass-level miss tally keeps
                ' only the current condition's misses.
                spvResults(iPassInt, 0, 0) = "000"
                iTrial = 2       'RESET THE RETRIED NUMBER
                iSpan = 0
                While iSpan < iLongestSpan    'FOR ALL LONGEST ITEM SEEN SPANS UP TO MAXIMUM INTEGER
                    iSpan += 1

                    'RESET THE RETRY CONDITION AT STARTUP AND WITHIN EVERY BASELINE CHANGE
                    spvResults(iPassInt, iSpan, 0) = "000"
                    iMissedTrials = 0
                    iTrial = 0
                    ' The number of trials at each span comes from the LSNT or RSNT setting read
                    ' above.
                    While iTrial < iTrialsPerSpan    'FOR ALL BASELINE TRIES AT THIS (INTEGER) LEVEL
                        iTrial += 1
                        spvResults(iPassInt, iSpan, iTrial) = "000"

                        'SETUP VARIABLES NEEDED TO RUN THE THINGS
                        spbAnswerThisTrial = ""
                        If iCondition = 1 Then
                            'THIS IS THE SUB-CATEGORY LOOKUP
                            sNextTextLookupString = sMSG_GetMessageText(Format(iPassInt, "0") & "LS" & Format(iSpan, "0") & "Q")
                        Else
                            'THIS IS THE NONWORD PRIMARY LOOKUP
                            sNextTextLookupString = sMSG_GetMessageText(Format(iPassInt, "0") & "RS" & Format(iSpan, "0") & Format(iTrial, "0"))
                        End If

                        ' Each item text must contain "|". Without it, InStr returns 0 and Left is
                        ' asked for -1 characters. "472|472" gives the digits to play, "472", and
                        ' the expected answer, "472".
                        sWordItemToRecite = Trim(Strings.Left(sNextTextLookupString, InStr(sNextTextLookupString, "|") - 1))
                        sCorrectAnswer = Trim(Mid(sNextTextLookupString, InStr(sNextTextLookupString, "|") + 1))
                        'RUN THE INTERTRIAL INTERVAL
                        lblD20SingleDigit.Visible = False
                        Call Thread.Sleep(iIntertrialTime)

                        ' Each character of the item is shown and played as one digit, in order.
                        For iCharacter = 1 To Len(sWordItemToRecite)           'GO THROUGH THE NEXT ITEM TO TEST AS A LIST OF WORDs
                            lblD20SingleDigit.Text = Mid(sWordItemToRecite, iCharacter, 1)
                            If bpvShowNumbersOnScreens = True Then
                                lblD20SingleDigit.Visible = True
                            Else
                                lblD20SingleDigit.Visible = False
                            End If

                            ' Refresh paints the new digit before the wait loop below begins.
                            Me.Refresh()
                            timD19TimerControl.Interval = iIntertrialTime  'KICKS THE ISI INTO ITS INTERVALS
                            timD19TimerControl.Enabled = True   'TURNS THE DURATION TIMER BACK ON.
                            ' The wait loop below exits only after the timer's Tick handler clears
                            ' this flag.
                            bpbWaitingForTimer = True

                            Try
                                'THE LAST DIGIT IS PLAYED WITH ITS ENDING RECORDING
                                If iCharacter = Len(sWordItemToRecite) Then
                                    ' Background play returns at once, so the timer, not the
                                    ' length of the recording, sets how long each digit lasts.
                                    ' Digit 7 in last position plays "DS7e.wav", and elsewhere it
                                    ' plays "DS7m.wav".
                                    My.Computer.Audio.Play(spvWaveSoundsPath & "DS" & Mid(sWordItemToRecite, iCharacter, 1) & "e.wav", AudioPlayMode.Background)
                                Else
                                    My.Computer.Audio.Play(spvWaveSoundsPath & "DS" & Mid(sWordItemToRecite, iCharacter, 1) & "m.wav", AudioPlayMode.Background)
                                End If
                            Catch
                                ' A missing or unplayable file only beeps, so the trial still
                                ' continues.
                                Beep()
                            End Try
                            'WAIT UNTIL THINGS ARE DONE - THEN TURN OFF THE TIMER CONTROL
                            While bpbWaitingForTimer
                                ' DoEvents lets the timer Tick run on this same thread; without it
                                ' the loop would never end.
                                Application.DoEvents()
                            End While       'WE WILL MAKE BPBWAITINGFORTIMER FALSE IN THE TIMER METHOD
                            'hide and disable the end of word display
                            lblD20SingleDigit.Visible = False
                            timD19TimerControl.Enabled = False   'TURNS THE DURATION TIMER OFF.
                            System.Threading.Thread.Sleep(iIntertrialTime)

                        Next iCharacter

                        ' Adds up the keypad wait time in milliseconds for the result record. It
                        ' counts only the sleeps in the loop below, 100 ms per pass.
                        iMsResponseWait = 0     'SAFELY INITIALIZE THE ERROR LOOP COUNTER

                        'THIS IS THE FUNCTIONAL CONSTRUCT IN EACH TRIED LOOP THAT WAITS FOR A KEYBOARD RETURN

                        'BPB MEANS BOOLEAN PRIVATE BOOLEANlocal
                        'BPV G.... = B... PRIVATE BOOLEAN GLOBAL
                        'SPV MEANS PRIVATE STRING... GLOBAL
                        'EPV BMEANS ENUM PRVIATE ... GLOBAL
                        'IPV MEANS INTEGER... GLOBAL

                        'SHOW THE APPROPRIATE BUTTONS
                        bpbWaitingForNextButtonClick = True         'WAIT FOR A BUTTON CLICK
                        bpbWaitingForNumberSelection = True         'ALLOW USER INPUT TO HAVE A FUNCTION

                        lblD05DisplayArea.Text = ""          'DON'T JUST LEAVE STUFF FOR NOTHING.
                        gbD05Keyboard.Visible = True

                        lblD05DisplayArea.Text = ""          'DON'T JUST LEAVE STUFF FOR NOTHING.
                        btnD05_Clear.Visible = False
                        spbAnswerThisTrial = ""              'NEW ANSWER!

                        'STARTS IN A MODE WHERE THE NEXT BUTION CLICK MUST BE SEEN BEFORE THE LOOP IS EXITED.
                        iWaitLoopsSinceMessage = 0
                        ' Both the keypad Next button and the start button clear this flag, so
                        ' either click ends the wait.
                        bpbWaitingForNextButtonClick = True
                        While bpbWaitingForNextButtonClick
                            'A BUTTON TURNS OFF THE BOOLEAN WHICH WAS TURNED ON AT THE TOP OF THE LOOP.

                            Application.DoEvents()                              'DON'T LET LOOP RUN WITHOUT CHECKING CONSTANTLY PAUSING AND CHECKING KBD ENTRIES

                            ' This sleep keeps the loop from spinning. Each pass counts as
                            ' 100 milliseconds toward the recorded wait.
                            System.Threading.Thread.Sleep(100)

                            iWaitLoopsSinceMessage += 1

                            iMsResponseWait += 100

                            ' After iErrorLoopMessageMax passes without an answer the prompt
                            ' appears. The counter then resets, so the prompt repeats for as long
                            ' as the wait lasts.
                            If iWaitLoopsSinceMessage > iErrorLoopMessageMax Then

                                ' The title ends with pass, span and trial, then the digits. Pass
                                ' 1, span 3, trial 2 with "472" gives "01/03/02472".
                                MsgBox(sMSG_GetMessageText("TOOLM"), MsgBoxStyle.Critical, sMSG_GetMessageText("TOOLT") & iPassInt.ToString("00/") & iSpan.ToString("00/") & iTrial.ToString("00") & sWordItemToRecite)

                                iWaitLoopsSinceMessage = 0
                            End If
                        End While


                        'ONCE THIS LOOP GOES, WE HAVE A SELFPACE RECITATION IN PLAY.
                        bpbWaitingForNumberSelection = False
                        ' Hiding the keypad stops further digits from being added before the
                        ' answer is scored.
                        gbD05Keyboard.Visible = False

                        'TEST THE ANSWER
                        '==============================================================================================

                        sWordItemAnswer = spbAnswerThisTrial
                        ' Backspace on an empty display appends the backspace key to the answer.
                        ' Those keys are removed before an exact, character-for-character
                        ' comparison with the expected text.
                        If sWordItemAnswer.Replace(spvKeyForBackSpaceKey, "") = sCorrectAnswer Then
                            'DID THE COMPLETE ANSWER STRING MATCH THE CORRECT RESPONSE?
                            bCorrect = True       'Correct
                            ' Pass 1, span 3, trial 2, answer "472" and a wait of 3200 ms give
                            ' "010302_C_472      _472      _03200". The record keeps the raw
                            ' answer, backspace keys included. PadRight only pads and never cuts
                            ' longer answers.
                            sResultString = Format(iPassInt, "00") & Format(iSpan, "00") & Format(iTrial, "00") & "_C_" _
                            & spbAnswerThisTrial.PadRight(9) & "_" & sCorrectAnswer.PadRight(9) & "_" & iMsResponseWait.ToString("00000")

                            ' A correct answer resets the miss count. Together with the reset at
                            ' each new span, the early stop below needs every trial at one span to
                            ' be missed.
                            iMissedTrials = 0
                        Else
                            bCorrect = False
                            sResultString = Format(iPassInt, "00") & Format(iSpan, "00") & Format(iTrial, "00") & "_X_" _
                            & spbAnswerThisTrial.PadRight(9) & "_" & sCorrectAnswer.PadRight(9) & "_" & iMsResponseWait.ToString("00000")

                            'RECORD MISSED ITEM
                            spvResults(iPassInt, iSpan, 0) = Format(Val(spvResults(iPassInt, iSpan, 0)) + 1, "000")
                            spvResults(iPassInt, 0, 0) = Format(Val(spvResults(iPassInt, 0, 0)) + 1, "000")
                            spvResults(0, 0, 0) = Format(Val(spvResults(0, 0, 0)) + 1, "000")

                            iMissedTrials += 1
                        End If
                        'RECORD THE VERBATIM CAPTURE AND SAVE STRING OF VALUES.
                        spvResults(iPassInt, iSpan, iTrial) = sResultString
                        ' spvDBF_ResultsLoc must name a control placed directly on the
                        ' demographics page. One line is added per trial.
                        Me.pgC00DemographicsPage.Controls(spvDBF_ResultsLoc).Text = Me.pgC00DemographicsPage.Controls(spvDBF_ResultsLoc).Text & sResultString & vbCrLf

                        'GET THE TIME TO SAVE THE DATA - THIS SHOULD BE FAST
                        dtSaveStarted = Now
                        ' The save is timed so that its duration can be taken out of the
                        ' intertrial pause below.
                        bpvDBFSaveData(False, False, True)
                        dtSaveEnded = Now
                        dtsSaveDuration = dtSaveEnded.Subtract(dtSaveStarted)

                        lblD20SingleDigit.Visible = False   'sets the display of the object to false
                        ' The pause left after the save: with DINTR 1000 and a 150 ms save, the
                        ' code sleeps 850 ms. If the save took longer than DINTR, it does not
                        ' sleep.
                        iMsPauseLeft = iIntertrialTime - dtsSaveDuration.TotalMilliseconds
                        If iMsPauseLeft > 0 Then
                            Call Thread.Sleep(iMsPauseLeft)
                        End If
                        '==============================================================================================

                        'INSTRUCTIONS SCREEN AFTER A CORRECT ANSWER
                        If iCondition = 1 And bCorrect Then
                            ' Only the first condition shows this screen. With pass 1 and span 3,
                            ' the first character of "1LC30" gives the line count (0 to 9). The
                            ' lines come from "1LC31" onward, the button text from "1LC3B" and the
                            ' recording name from "1LC3S".
                            iIPV_Strings_Loop_Index_Length = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "LC" & Format(iSpan, "0") & "0"), 1))            'GETS TOTAL NUMBER OF LINES TO DISPLAY
                            ' Four lines at a spaced height of 20 make the panel 80 pixels high.
                            txtD01InstructionsPanel.Height = (iIPV_Strings_Loop_Index_Length * iInstructionsPanelDefaultFontHeight)
                            txtD01InstructionsPanel.Text = ""
                            For iDBF_Strings_Loop_Index = 1 To iIPV_Strings_Loop_Index_Length
                                txtD01InstructionsPanel.Text = txtD01InstructionsPanel.Text & sMSG_GetMessageText(Format(iPassInt, "0") & "LC" & Format(iSpan, "0") & Format(iDBF_Strings_Loop_Index, "0")) & vbCrLf

                            Next iDBF_Strings_Loop_Index

                            btnD01StartTestV2.Text = sMSG_GetMessageText(Format(iPassInt, "0") & "LC" & Format(iSpan, "0") & "B")
                            '==============================================================================================
                            'NOW MAKE THE BUTTON VISIABLE

                            txtD01InstructionsPanel.Visible = True
                            btnD01StartTestV2.Visible = True
                            btnD01StartTestV2.Enabled = True
                            ' Places the button just below the panel, with a gap of 5% of its
                            ' height. A Top of 50 and a height of 80 give 134.
                            btnD01StartTestV2.Top = txtD01InstructionsPanel.Top + (txtD01InstructionsPanel.Height * 1.05)
                            ' The button stays hidden while the instruction recording plays and is
                            ' shown again only after playback.
                            btnD01StartTestV2.Visible = False
                            txtD01InstructionsPanel.Refresh()

                            ' This check upper-cases the setting, so "yes" also turns on spoken
                            ' instructions.
                            If spvAlsoSpeakInstructions.ToUpper = "YES" Then
                                Try
                                    ' WaitToComplete blocks until the recording ends, and no input
                                    ' is handled during playback.
                                    My.Computer.Audio.Play(spvWaveSoundsPath & sMSG_GetMessageText(Format(iPassInt, "0") & "LC" & Format(iSpan, "0") & "S"), AudioPlayMode.WaitToComplete)     'LOUD
                                Catch
                                    Beep()
                                End Try
                            End If
                            btnD01StartTestV2.Visible = True
                            ' The LostFocus handler also clears the wait flag, so moving focus off
                            ' this button ends the wait just as a click does.
                            btnD01StartTestV2.Focus()

                            '==============================================================================================
                            bpbWaitingForNextButtonClick = True                 'STOPS A LOOP
                            While bpbWaitingForNextButtonClick                  'RUN THIS LITTLE LOOP AS A "DO....UNTIL" TILL IT GETS TO "FALSE" FROM ABOVE
                                Call Thread.Sleep(100)
                                My.Application.DoEvents()
                            End While
                            txtD01InstructionsPanel.Visible = False
                            btnD01StartTestV2.Visible = False
                            '==============================================================================================
                        End If
                        '==============================================================================================
                        'INSTRUCTIONS SCREEN AFTER AN INCORRECT ANSWER
                        If iCondition = 1 And Not bCorrect Then
                            ' Same layout as the correct-answer screen, read from the "LI" keys,
                            ' for example "1LI30" for the line count.
                            iIPV_Strings_Loop_Index_Length = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "LI" & Format(iSpan, "0") & "0"), 1))            'GETS TOTAL NUMBER OF LINES TO DISPLAY
                            txtD01InstructionsPanel.Height = (iIPV_Strings_Loop_Index_Length * iInstructionsPanelDefaultFontHeight)
                            txtD01InstructionsPanel.Text = ""
                            For iDBF_Strings_Loop_Index = 1 To iIPV_Strings_Loop_Index_Length
                                txtD01InstructionsPanel.Text = txtD01InstructionsPanel.Text & sMSG_GetMessageText(Format(iPassInt, "0") & "LI" & Format(iSpan, "0") & Format(iDBF_Strings_Loop_Index, "0")) & vbCrLf

                            Next iDBF_Strings_Loop_Index

                            btnD01StartTestV2.Text = sMSG_GetMessageText(Format(iPassInt, "0") & "LI" & Format(iSpan, "0") & "B")
                            '==============================================================================================
                            'NOW MAKE THE BUTTON VISIABLE

                            txtD01InstructionsPanel.Visible = True
                            btnD01StartTestV2.Visible = True
                            btnD01StartTestV2.Enabled = True
                            btnD01StartTestV2.Top = txtD01InstructionsPanel.Top + (txtD01InstructionsPanel.Height * 1.05)
                            btnD01StartTestV2.Visible = False
                            txtD01InstructionsPanel.Refresh()

                            If spvAlsoSpeakInstructions.ToUpper = "YES" Then
                                Try
                                    My.Computer.Audio.Play(spvWaveSoundsPath & sMSG_GetMessageText(Format(iPassInt, "0") & "LI" & Format(iSpan, "0") & "S"), AudioPlayMode.WaitToComplete)     'LOUD
                                Catch
                                    Beep()
                                End Try
                            End If
                            btnD01StartTestV2.Visible = True
                            btnD01StartTestV2.Focus()

                            '==============================================================================================
                            bpbWaitingForNextButtonClick = True                 'STOPS A LOOP
                            While bpbWaitingForNextButtonClick                  'RUN THIS LITTLE LOOP AS A "DO....UNTIL" TILL IT GETS TO "FALSE" FROM ABOVE
                                Call Thread.Sleep(100)
                                My.Application.DoEvents()
                            End While
                            txtD01InstructionsPanel.Visible = False
                            btnD01StartTestV2.Visible = False
                            '==============================================================================================
                        End If
                        '==============================================================================================

                        'INSTRUCTIONS SCREEN BEFORE MOVING ON TO THE NEXT SPAN LENGTH
                        If iCondition = 1 And iSpan < iLongestSpan Then
                            ' Runs after every trial at a span below the longest, not once per
                            ' span. Its keys are "LA", for example "1LA30".
                            iIPV_Strings_Loop_Index_Length = Val(Strings.Left(sMSG_GetMessageText(Format(iPassInt, "0") & "LA" & Format(iSpan, "0") & "0"), 1))            'GETS TOTAL NUMBER OF LINES TO DISPLAY
                            txtD01InstructionsPanel.Height = (iIPV_Strings_Loop_Index_Length * iInstructionsPanelDefaultFontHeight)
                            txtD01InstructionsPanel.Text = ""
                            For iDBF_Strings_Loop_Index = 1 To iIPV_Strings_Loop_Index_Length
                                txtD01InstructionsPanel.Text = txtD01InstructionsPanel.Text & sMSG_GetMessageText(Format(iPassInt, "0") & "LA" & Format(iSpan, "0") & Format(iDBF_Strings_Loop_Index, "0")) & vbCrLf

                            Next iDBF_Strings_Loop_Index

                            btnD01StartTestV2.Text = sMSG_GetMessageText(Format(iPassInt, "0") & "LA" & Format(iSpan, "0") & "B")
                            '==============================================================================================
                            'NOW MAKE THE BUTTON VISIABLE

                            txtD01InstructionsPanel.Visible = True
                            btnD01StartTestV2.Visible = True
                            btnD01StartTestV2.Enabled = True
                            btnD01StartTestV2.Top = txtD01InstructionsPanel.Top + (txtD01InstructionsPanel.Height * 1.05)
                            btnD01StartTestV2.Visible = False
                            txtD01InstructionsPanel.Refresh()

                            If spvAlsoSpeakInstructions.ToUpper = "YES" Then
                                Try
                                    My.Computer.Audio.Play(spvWaveSoundsPath & sMSG_GetMessageText(Format(iPassInt, "0") & "LA" & Format(iSpan, "0") & "S"), AudioPlayMode.WaitToComplete)     'LOUD
                                Catch
                                    Beep()
                                End Try
                            End If
                            btnD01StartTestV2.Visible = True
                            btnD01StartTestV2.Focus()

                            '==============================================================================================
                            bpbWaitingForNextButtonClick = True                 'STOPS A LOOP
                            While bpbWaitingForNextButtonClick                  'RUN THIS LITTLE LOOP AS A "DO....UNTIL" TILL IT GETS TO "FALSE" FROM ABOVE
                                Call Thread.Sleep(100)
                                My.Application.DoEvents()
                            End While
                            txtD01InstructionsPanel.Visible = False
                            btnD01StartTestV2.Visible = False
                            '==============================================================================================
                        End If
                        '==============================================================================================
                    End While
                    '==============================================================================================

                    'END THIS CONDITION EARLY IF TOO MANY TRIALS WERE MISSED AT THIS SPAN
                    If Not (iCondition = 1) And iMissedTrials >= iTrialsPerSpan Then
                        iSpan = iLongestSpan + 1
                    End If
                End While

            Next iCondition
            '=============================================================
        Next iPassInt

        ' Hides the keypad before the final save and the closing screen.
        gbD05Keyboard.Visible = False       'ELLIMINATES THIS AND ENDS IT
        bpvDBFSaveData(False, True, True)
        '==============================================================================================
        txtD01InstructionsPanel.Text = ""

        txtD01InstructionsPanel.Text = txtD01InstructionsPanel.Text & sMSG_GetMessageText("THANK")
        ' This height reuses the line count left over from the last instruction screen shown.
        txtD01InstructionsPanel.Height = (iIPV_Strings_Loop_Index_Length * iInstructionsPanelDefaultFontHeight)
        btnD01StartTestV2.Text = sMSG_GetMessageText("LASTB")
        '==============================================================================================
        'NOW MAKE THE BUTTON VISIABLE
        txtD01InstructionsPanel.Visible = True
        btnD01StartTestV2.Visible = True
        btnD01StartTestV2.Enabled = True
        btnD01StartTestV2.Top = txtD01InstructionsPanel.Top + (txtD01InstructionsPanel.Height * 1.05)
        btnD01StartTestV2.Visible = False
        txtD01InstructionsPanel.Refresh()
        If spvAlsoSpeakInstructions.ToUpper = "YES" Then
            Try
                My.Computer.Audio.Play(spvWaveSoundsPath & sMSG_GetMessageText("THANS"), AudioPlayMode.WaitToComplete)     'LOUD
            Catch
                Beep()
            End Try
        End If
        btnD01StartTestV2.Visible = True
        btnD01StartTestV2.Focus()

        '==============================================================================================
        bpbWaitingForNextButtonClick = True                 'STOPS A LOOP
        While bpbWaitingForNextButtonClick                  'RUN THIS LITTLE LOOP AS A "DO....UNTIL" TILL IT GETS TO "FALSE" FROM ABOVE
            Call Thread.Sleep(100)
            My.Application.DoEvents()
        End While
        txtD01InstructionsPanel.Visible = False
        btnD01StartTestV2.Visible = False
        '==============================================================================================
        Me.KeyPreview = False
        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_8_TestComplete
        TabCtlDigitSpanTest.Tag = 2
        ' Switches the tab control to its third page once the test is finished.
        TabCtlDigitSpanTest.SelectedIndex = 2
        'TO PREVENT BUTTONS OLD VALUES FROM BEING SAVED!
        bpvDBFCurrentRecordSaved = True
        ' The saved flag set just above means CancelCurrentRecord skips its confirmation prompt
        ' and clears the screen directly.
        Call CancelCurrentRecord()

    End Sub
    Private Sub btnD05_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_0.Click
        UpdateKeyboardDisplay("0")

    End Sub
    Private Sub btnD05_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_1.Click
        UpdateKeyboardDisplay("1")

    End Sub
    Private Sub btnD05_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_2.Click
        UpdateKeyboardDisplay("2")

    End Sub
    Private Sub btnD05_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_3.Click
        UpdateKeyboardDisplay("3")
    End Sub
    Private Sub btnD05_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_4.Click
        UpdateKeyboardDisplay("4")

    End Sub

    Private Sub btnD05_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_5.Click
        UpdateKeyboardDisplay("5")

    End Sub
    Private Sub btnD05_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_6.Click
        UpdateKeyboardDisplay("6")

    End Sub
    Private Sub btnD05_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_7.Click
        UpdateKeyboardDisplay("7")

    End Sub
    Private Sub btnD05_8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_8.Click
        UpdateKeyboardDisplay("8")

    End Sub
    Private Sub btnD05_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_9.Click
        UpdateKeyboardDisplay("9")

    End Sub
    ''' <summary>
    ''' Backspace removes one character from both the display and the answer, but only while the
    ''' display is not empty. Otherwise it falls through and appends the backspace key, which
    ''' scoring strips out. A digit adds one asterisk, or leaves the display blank when asterisks
    ''' are off.
    ''' </summary>
    Private Sub UpdateKeyboardDisplay(ByVal strAddThis As String)
        'THIS IS THE GENERALIZED SUBROUTINE THAT GOES AND JUST ADDS THE VALUE PARAMETER TO A TEXT SCREEN

        'SEE IF THIS BUTTON IS BACK SPACE
        '==========================================================================================
        If strAddThis = spvKeyForBackSpaceKey Then
            '=====================================================================
            If Len(lblD05DisplayArea.Text) > 0 Then
                '   We are backspacing.  There is stuff there. Delete the last character from the string.
                lblD05DisplayArea.Text = Strings.Left(lblD05DisplayArea.Text, Len(lblD05DisplayArea.Text) - 1)
                ' Removing one character is in step with the display as long as each digit added
                ' one asterisk. The Clear button empties only the display, so the answer can be
                ' longer than the display.
                spbAnswerThisTrial = Strings.Left(spbAnswerThisTrial, Len(spbAnswerThisTrial) - 1)
                Exit Sub
            End If
            '=====================================================================
        Else
            If bpvShowAsterisks = True Then
                lblD05DisplayArea.Text = lblD05DisplayArea.Text & "*"
            Else
                lblD05DisplayArea.Text = ""
            End If
            '=====================================================================
        End If

        'ADDS A NUMBER OR A BACKSPACE CHARACTER in spb..
        spbAnswerThisTrial = spbAnswerThisTrial & strAddThis
    End Sub
    ''' <summary>
    ''' After Clear, backspace removes nothing from the digits already in the answer, because the
    ''' display it checks is empty.
    ''' </summary>
    Private Sub btnD05_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_Clear.Click
        'THIS JUST CLEARS THE DISPLAYED NUMBER STRING AND NOT THE ACTUAL RECITATION VALUE.
        lblD05DisplayArea.Text = ""
    End Sub
    ''' <summary>
    ''' The context is marked as not completed before the question. Choosing Retry returns to the
    ''' test and leaves that context in place.
    ''' </summary>
    Private Sub btnD05_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_Help.Click
        'THIS GETS USER TO A BREAKEN FORM IN CASE THEY NEED TO CANCEL THE TEST AND END IT

        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_9_TestNotCompleted

        If MsgBox(sMSG_GetMessageText("HELPM"), MsgBoxStyle.RetryCancel, sMSG_GetMessageText("HELPT")) = vbCancel Then

            ' End stops the program at once, so this save is the last write made for the record.
            bpvDBFSaveData(False, True, True)
            End
        End If

    End Sub

    ''' <summary>
    ''' Disabling the timer makes it fire once per digit. Clearing the flag releases the digit wait
    ''' loop.
    ''' </summary>
    Private Sub timD19TimerControl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timD19TimerControl.Tick
        timD19TimerControl.Enabled = False
        bpbWaitingForTimer = False
    End Sub

    ''' <summary>
    ''' Ends whichever wait loop is running, because all of them check this one flag.
    ''' </summary>
    Private Sub btnD05_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_Next.Click
        'THIS IS THE SUBPROGRAM CALLED BY ANY BUTTON ON THIS PAGE IS CLICKED.
        'NORMALLY = WE WOULD SET THE F * FLAGS UP SO WE COULD HNDLE THE DATA
        bpbWaitingForNextButtonClick = False
    End Sub

    Private Sub btnD01StartTestV2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD01StartTestV2.Click
        'THIS IS THE SUBPROGRAM CALLED BY ANY BUTTON ON THIS PAGE IS CLICKED.
        'NORMALLY = WE WOULD SET THE F * FLAGS UP SO WE COULD HNDLE THE DATA
        bpbWaitingForNextButtonClick = False
    End Sub

    Private Sub btnD05_BackSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD05_BackSpace.Click
        'THIS IS THE SUBPROGRAM CALLED BY ANY BUTTON PUSHED ON THIS KEYBOARD.
        UpdateKeyboardDisplay(spvKeyForBackSpaceKey)

    End Sub

    Private Sub btnD01StartTestV2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD01StartTestV2.LostFocus
        ' A hidden button can keep the focus under Mono; its LostFocus must not end the keypad wait.
        If btnD01StartTestV2.Visible Then bpbWaitingForNextButtonClick = False
    End Sub

    Private Sub btnC05CancelRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC05CancelRecord.Click
        CancelCurrentRecord()

    End Sub
    ''' <summary>
    ''' Asks first only if the record is marked unsaved, and choosing Cancel there keeps everything.
    ''' Otherwise it clears the screen, hides every field control not typed "HD", returns to the
    ''' logged-in context and marks the record saved so the next call does not ask.
    ''' </summary>
    Private Sub CancelCurrentRecord()
        'THIS SUBROUTINE IS USED IN VARIOUS PLACES
        'TO LET A CONFIRMATION WINDOW POPUP AS NEEDED.

        If bpvDBFCurrentRecordSaved = False Then

            If MsgBox(sMSG_GetMessageText("C01NS"), MsgBoxStyle.OkCancel, sMSG_GetMessageText("C01NT")) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        bpvDBFClearDemographicsScreen()


        ' Field indexes run from 1 to ipvNumberOfDBFItems.
        For iDBF_FieldsLoopIndex = 1 To ipvNumberOfDBFItems
            'SOME ITEMS ARE MADE VISIBLE AND THEN INVISIBLE AGAIN
            If spvDBFTypes(iDBF_FieldsLoopIndex) <> "HD" Then pgC00DemographicsPage.Controls(spvDBFControlName(iDBF_FieldsLoopIndex)).Visible = False
        Next

        epvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_1_LoggedInToProgram

        btnC03SaveCurrentRecord.Visible = False
        btnC05CancelRecord.Visible = False
        btnC04BrowseForFiles.Visible = False
        bpvDBFCurrentRecordSaved = True     'FAKES OUT THAT STATUS.
    End Sub

    ''' <summary>
    ''' Each edit marks the record unsaved, which makes CancelCurrentRecord ask before clearing. The
    ''' combo box's Tag names the field to validate.
    ''' </summary>
    Private Sub cboDBF01_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF01.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF01.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF02_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF02.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF02.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF03_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF03.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF03.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY

    End Sub

    Private Sub cboDBF04_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF04.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF04.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF05_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF05.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF05.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF06_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF06.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF06.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF07_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF07.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF07.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF08_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF08.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF08.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF09_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF09.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF09.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF10_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF10.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF10.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF11_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF11.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF11.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF12_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF12.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF12.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

    Private Sub cboDBF13_textupdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDBF13.TextUpdate
        bpvDBFValidateDataField(Me.cboDBF13.Tag)
        bpvDBFCurrentRecordSaved = False      'DISPLAY INDICATOR THAT CURRENT RECORD IS NOT YET SAVED TO STATIC MEMORY
    End Sub

End Class
