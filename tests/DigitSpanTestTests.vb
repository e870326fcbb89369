''' <summary>The Digit Span Test tab: the whole test, its scoring and its keypad.</summary>
Public Class DigitSpanTestTests

    ''' <summary>One pass: two practice spans of one trial, three real spans of two trials.</summary>
    Private Shared ReadOnly ShortTest As String() = {"NTEST 1", "DINTR 1", "IDLET 3", "1LSNI 2", "1LSNT 1", "1RSNI 3", "1RSNT 2",
        "1LS1Q 12|12", "1LS2Q 345|345", "1RS11 678|678", "1RS12 912|912", "1RS21 1234|1234", "1RS22 5678|5678", "1RS31 13579|13579", "1RS32 24680|24680"}

    <Fact>
    Public Sub WholeTestRecordsEachTrialAndItsScores()
        Driver.Run(Sub(d)
                       d.LogIn()
                       Dim record = d.SaveRecord("S001", "42")
                       Dim screens As New List(Of String)
                       Dim answers As New Queue(Of String)({"12", "3", "69<78", "91", "4321", ""})
                       Dim trial As Integer = 0
                       d.Script = Sub()
                                      ' Each ScriptTimer tick falls into at most one branch. This
                                      ' branch runs on every screen that waits on the start
                                      ' button: it records the instruction text and moves on. Six
                                      ' such screens are expected.
                                      If d.Ctl(Of Button)("btnD01StartTestV2").Visible AndAlso d.Form.bpbWaitingForNextButtonClick Then
                                          screens.Add(d.Ctl(Of TextBox)("txtD01InstructionsPanel").Text.Trim())
                                          d.Ctl(Of Button)("btnD01StartTestV2").PerformClick()
                                      ElseIf d.Ctl(Of GroupBox)("gbD05Keyboard").Visible AndAlso d.Form.bpbWaitingForNumberSelection AndAlso d.Form.bpbWaitingForNextButtonClick Then
                                          trial += 1
                                          Select Case trial
                                              ' On trial 1 the form is closed twice before
                                              ' answering. Cancel keeps the test running. OK lets
                                              ' the form's own FormClosing pass, which Driver
                                              ' counts in Closings and then cancels, so the form
                                              ' stays open. Control then falls through to the
                                              ' keypad and answers "12".
                                              Case 1
                                                  d.Answers.Enqueue(DialogResult.Cancel)
                                                  d.Form.Close()
                                                  d.Answers.Enqueue(DialogResult.OK)
                                                  d.Form.Close()
                                              Case 3
                                                  ' Trial 3 waits until the program has shown its
                                                  ' no-answer reminder for the 678 list. Until then
                                                  ' the counter is stepped back and the tick ends, so
                                                  ' the next tick retries trial 3.
                                                  If Not d.Boxes.Any(Function(b) b.StartsWith("Waiting for an answer, trial01/01/01678|")) Then trial -= 1 : Return
                                                  ' Trial 3 types on the form's keyboard instead of
                                                  ' the keypad. "<" becomes backspace, so "69<78"
                                                  ' yields 678. Pumping is off because this already
                                                  ' runs inside a timer tick.
                                                  For Each key In answers.Dequeue().Replace("<", ChrW(8))
                                                      d.PressKey(d.Form, key, False)
                                                  Next
                                                  ' "h" opens the Help box, which Driver answers with
                                                  ' its first button because Answers is empty. Enter
                                                  ' then submits the typed answer.
                                                  d.PressKey(d.Form, "h"c, False)
                                                  d.PressKey(d.Form, ChrW(13), False)
                                                  Return
                                          End Select
                                          ' An empty answer, as on trial 6, clicks no digit and
                                          ' goes straight to Next.
                                          For Each digit In answers.Dequeue()
                                              d.Ctl(Of Button)("btnD05_" & digit).PerformClick()
                                          Next
                                          d.Ctl(Of Button)("btnD05_Next").PerformClick()
                                      End If
                                  End Sub
                       ' The short test's messages are placed ahead of the shipped ones in this
                       ' folder's catalog. ReadMessageFile reloads them, because the form read the
                       ' catalog when it started.
                       File.WriteAllLines(Path.Combine(d.Folder, "DigitSpanMessages.XML"), ShortTest.Select(Function(m) "<MSG>" & m & "</MSG>").Concat(File.ReadAllLines(Path.Combine(d.Folder, "DigitSpanMessages.XML"))))
                       d.Invoke("ReadMessageFile")
                       d.ClickTab(3)

                       ' All six answers were used, so the script reached every trial.
                       Assert.Empty(answers)
                       Assert.Equal({"Digit Span Test|Ready to start the Digit Span Test?", "Test in progress|A test is running. Exiting now leaves it unfinished. Exit anyway?",
                                     "Test in progress|A test is running. Exiting now leaves it unfinished. Exit anyway?",
                                     "Waiting for an answer, trial01/01/01678|No answer yet. Please type the digits and press Next.",
                                     "Help|Retry goes on with the test. Cancel saves the record and ends the program."}, d.Boxes)
                       ' Only the OK close got past the form's own check.
                       Assert.Equal(1, d.Closings)
                       Assert.Equal(6, screens.Count)
                       Assert.StartsWith("You will see and hear a list of digits", screens(0))
                       Assert.StartsWith("Part 1: repeat the digits in the same order.", screens(1))
                       Assert.Equal({"That is right.", "The next list is one digit longer.", "That is not right."}, screens.Skip(2).Take(3))
                       Assert.Equal("Thank you. The test is finished.", screens.Last())
                       Dim lines = File.ReadAllLines(record)
                       Assert.Equal(" <RESULTS> Scores: 1=01(100)T=01,L=300| </RESULTS>", lines(9))
                       Dim results = {"010101_C_12       _12       _", "010201_X_3        _345      _", "010101_C_678      _678      _",
                                      "010102_X_91       _912      _", "010201_X_4321     _1234     _", "010202_X_         _5678     _"}
                       ' Characters 11 to 39 hold the level/span/trial code, C or X, the given
                       ' answer and the expected digits, both padded. The trailing five digits
                       ' vary and are only checked by pattern.
                       Assert.Equal(results, lines.Skip(10).Take(6).Select(Function(l) l.Substring(11, 29)))
                       Assert.All(lines.Skip(10).Take(6), Sub(l) Assert.Matches("_\d{5} </RESULTS>$", l))
                       Assert.Equal("</DIGITSPAN>", lines(16))
                       Dim cumulative = File.ReadAllLines(Path.Combine(d.Folder, "Data", "DigitSpanResults.DAT")).Single()
                       ' The cumulative file gets one line per test. It starts with the padded
                       ' subject, test number, today's date, age, sex and the record path.
                       Assert.StartsWith("S001      |1 |" & Date.Today.ToString("yyyy-MM-dd") & "|42 |Female    |                    |.\Data\DS_S0011.DST", cumulative)
                       Dim slots = String.Join("|", results.Select(Function(r) r & Space(11)))
                       ' The five-digit field is cut from each slot so the comparison holds for
                       ' any value it takes. Each slot is a result padded by 11 spaces, and the
                       ' score field is padded to 60.
                       Assert.Contains("|" & "Scores: 1=01(100)T=01,L=300|".PadRight(60) & "|" & slots & "|", Regex.Replace(cumulative, "_\d{5}", "_"))
                       ' After the test the form is back on tab 2 with the subject field hidden
                       ' and empty.
                       Assert.Equal(2, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)
                       Assert.False(d.Ctl(Of TextBox)("txtDBF01").Visible)
                       Assert.Equal("", d.Ctl(Of TextBox)("txtDBF01").Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TestTabOpensOnlyForASavedRecordAndAfterTheQuestion()
        Driver.Run(Sub(d)
                       ' Before login, choosing tab 3 leaves the first tab selected.
                       d.ClickTab(3)
                       Assert.Equal(0, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)
                       d.LogIn()
                       d.ClickTab(3)
                       Assert.Equal(2, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)
                       Assert.Empty(d.Boxes)

                       ' A new, unsaved record blocks the test tab with a message and keeps tab 2.
                       d.Click("btnC01CreateNewRecord")
                       d.ClickTab(3)
                       Assert.Equal({"Record not saved|Please save the record before starting the test."}, d.Boxes)
                       Assert.Equal(2, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)

                       ' OK answers the box that saving shows. Cancel then declines the start
                       ' question, so the keypad never appears.
                       d.Answers.Enqueue(DialogResult.OK)
                       d.SaveRecord("S001", "42")
                       d.Answers.Enqueue(DialogResult.Cancel)
                       d.ClickTab(3)
                       Assert.Equal("Digit Span Test|Ready to start the Digit Span Test?", d.Boxes.Last())
                       Assert.Equal(2, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)
                       Assert.False(d.Ctl(Of GroupBox)("gbD05Keyboard").Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ScoringCountsCorrectRealLinesSkipsMarkedLinesAndRefusesUnknownLevels()
        Driver.Run(Sub(d)
                       ' spvScoreTests takes the whole result block as one string, each line
                       ' ending in CRLF.
                       Dim score = Function(lines As String()) CStr(d.Invoke("spvScoreTests", String.Concat(lines.Select(Function(l) l & vbCrLf))))
                       ' With no lines, both parts score zero.
                       Assert.Equal("Scores: 1=00(000000)2=00(000000)T=00,L=000|", score({}))
                       ' Part 1 has four C lines but scores 02: the 63 and 712 lines before the
                       ' repeated 010101 are practice. The "Scores:" line and the "####" line are
                       ' skipped.
                       Assert.Equal("Scores: 1=02(110000)2=01(100000)T=03,L=450|",
                                    score({"Scores: old", "010101_C_63       _63       _00100", "010201_C_712      _712      _00100",
                                          "010101_C_9264     _9264     _00100", "010102_C_5127     _5127     _00100", "010201_X_1        _67512    _00100",
                                          "#### a marked line", "020101_C_12       _21       _00100", "020201_X_         _123      _00100",
                                          "020101_C_98765    _56789    _00100"}))
                       ' Level 03 yields "Error" and shows one message box.
                       Assert.Equal("Error", score({"030101_C_12       _12       _00100"}))
                       Assert.Equal(1, d.Boxes.Count)
                   End Sub)
    End Sub

    <Fact>
    Public Sub KeypadBackspaceRemovesTheLastDigitUntilClearEmptiesTheDisplay()
        Driver.Run(Sub(d)
                       ' With asterisks on, the display masks each digit while the answer keeps
                       ' the real digits.
                       d.SetField("bpvShowAsterisks", True)
                       d.Ctl(Of Label)("lblD05DisplayArea").Text = ""
                       ' "<" is a backspace: 4, 7, backspace, 2 leaves 42.
                       For Each key In {"4", "7", "<", "2"}
                           d.Invoke("UpdateKeyboardDisplay", key)
                       Next
                       Assert.Equal("42", d.Form.spbAnswerThisTrial)
                       Assert.Equal("**", d.Ctl(Of Label)("lblD05DisplayArea").Text)
                       d.Invoke("btnD05_Clear_Click", Nothing, EventArgs.Empty)
                       d.Invoke("UpdateKeyboardDisplay", "<")
                       Assert.Equal("42<", d.Form.spbAnswerThisTrial)
                       Assert.Equal("", d.Ctl(Of Label)("lblD05DisplayArea").Text)
                   End Sub)
    End Sub
End Class
