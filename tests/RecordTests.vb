''' <summary>Login, and the subject record on the Demographics tab.</summary>
Public Class RecordTests

    ''' <summary>
    ''' Typing "Admin" as the password is refused while "admin" is accepted, so the password check
    ''' is case-sensitive.
    ''' </summary>
    <Fact>
    Public Sub LoginRefusesAWrongPasswordAndLogsInWithEnter()
        Driver.Run(Sub(d)
                       d.ClickTab(1)
                       d.Type("txtB01Username", "Admin")
                       ' With only a user name typed, the login button stays disabled until a
                       ' password is entered.
                       Assert.False(d.Ctl(Of Button)("btnB03ClickToLogin").Enabled)
                       d.Type("txtB02Password", "Admin")
                       d.Click("btnB03ClickToLogin")
                       Assert.Equal({"Login failed|The user name or the password is not correct."}, d.Boxes)
                       ' After the failed login the tab control stays on index 1, the Login tab.
                       Assert.Equal(1, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)

                       d.Type("txtB02Password", "admin")
                       ' Character 13 is Enter, so pressing it in the password box logs in without
                       ' the button.
                       d.PressKey(d.Ctl(Of TextBox)("txtB02Password"), ChrW(13))
                       Assert.StartsWith("Logged in as ADMIN", d.Ctl(Of Button)("btnB03ClickToLogin").Text)
                       Assert.Equal(2, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)
                       ' The successful login adds no message box, so the only entry is the
                       ' earlier failure.
                       Assert.Single(d.Boxes)
                   End Sub)
    End Sub

    <Fact>
    Public Sub PasswordsAreEncryptedAtTheFirstStartAndStillLogInAtTheNextWithAUserLineLeftOut()
        Driver.Run(Sub(d)
                       ' The user entries are the INI lines whose key starts with "[UserPass"; the
                       ' count of 5 comes from the INI the test starts with.
                       Dim users = File.ReadAllLines(Path.Combine(d.Folder, "DigitSpan.INI")).Where(Function(l) l.StartsWith("[UserPass")).ToArray()
                       Assert.Equal(5, users.Length)
                       ' Each password is stored as four digits in parentheses after the user
                       ' name, so no plain-text password is left once the form has started.
                       Assert.All(users, Sub(l) Assert.Matches("^\[UserPass\d: \w+\]=\(\d{4}\)", l))
                       Assert.DoesNotContain(users, Function(l) l.EndsWith("=admin"))

                       ' The INI is rewritten without the UserPass3 line, so the next start sees a
                       ' gap in the user numbering.
                       File.WriteAllLines(Path.Combine(d.Folder, "DigitSpan.INI"), File.ReadAllLines(Path.Combine(d.Folder, "DigitSpan.INI")).Where(Function(l) Not l.StartsWith("[UserPass3")))
                       ' The first form is disposed so that the new start builds a fresh form and
                       ' reads the rewritten INI.
                       d.Form.Dispose()
                       d.Start()
                       ' examiner4 still logs in, so users after a missing number are still read
                       ' and their stored passwords still match.
                       d.LogIn("examiner4", "examiner4")
                       Assert.Equal(2, d.Ctl(Of TabControl)("TabCtlDigitSpanTest").SelectedIndex)
                       Assert.Empty(d.Boxes)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RecordIsSavedAndLoadedBack()
        Driver.Run(Sub(d)
                       d.LogIn()
                       ' SaveRecord returns the path of the saved file, which the test reads back
                       ' line by line.
                       Dim record = d.SaveRecord("S001", "42")
                       ' The file name joins "DS_", the subject "S001" and the session "1" into
                       ' DS_S0011.DST; EXAMINER is empty and RESULTS holds zero scores because no
                       ' test was run.
                       Assert.Equal({"<?xml version=""1.0""?>", "<DIGITSPAN>", " <SUBJECT> S001 </SUBJECT>", " <SESSION> 1 </SESSION>",
                                     " <TDATE> " & Date.Today.ToString("yyyy-MM-dd") & " </TDATE>", " <AGE> 42 </AGE>", " <SEX> Female </SEX>",
                                     " <EXAMINER>  </EXAMINER>", " <FILENAME> .\Data\DS_S0011.DST </FILENAME>",
                                     " <RESULTS> Scores: 1=00(000000)2=00(000000)T=00,L=000| </RESULTS>", "</DIGITSPAN>"},
                                    File.ReadAllLines(record))

                       ' Cancelling right after a save raises no prompt and hides the record
                       ' fields.
                       d.Click("btnC05CancelRecord")
                       Assert.False(d.Ctl(Of TextBox)("txtDBF01").Visible)
                       ' FileToPick is the path that the load dialog returns when the load button
                       ' opens it.
                       d.FileToPick = record
                       d.Click("btnC02LoadSavedRecord")
                       ' Loading fills the subject, age and sex back from the file and shows the
                       ' fields again without any prompt.
                       Assert.Equal({"S001", "42", "Female"}, {d.Ctl(Of TextBox)("txtDBF01").Text, d.Ctl(Of TextBox)("txtDBF04").Text, d.Ctl(Of ComboBox)("cboDBF05").Text})
                       Assert.True(d.Ctl(Of TextBox)("txtDBF01").Visible)
                       Assert.Empty(d.Boxes)

                       d.Type("txtDBF06", "Pat")
                       ' The queued No answers the overwrite prompt that saving to the existing
                       ' file raises.
                       d.Answers.Enqueue(DialogResult.No)
                       d.Click("btnC03SaveCurrentRecord")
                       Assert.Equal({"File exists|The file " & record & " exists already. Overwrite it?"}, d.Boxes)
                       ' Because the answer was No, the file is unchanged and EXAMINER is still
                       ' empty, not "Pat".
                       Assert.Contains(" <EXAMINER>  </EXAMINER>", File.ReadAllLines(record))
                       ' Loading while the "Pat" edit is unsaved asks first, and Cancel keeps the
                       ' current record and its edit.
                       d.Answers.Enqueue(DialogResult.Cancel)
                       d.Click("btnC02LoadSavedRecord")
                       Assert.Equal("Record not saved|The current record is not saved. Go on and lose the changes?", d.Boxes.Last())
                       Assert.Equal("Pat", d.Ctl(Of TextBox)("txtDBF06").Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveIsStoppedByAnEmptyRequiredFieldOrAnUnchosenList()
        Driver.Run(Sub(d)
                       d.LogIn()
                       d.SaveRecord("S001", "42")
                       ' A new record shows the fields, sets the sex list to "0=Choose" and fills
                       ' the test date with today.
                       d.Click("btnC01CreateNewRecord")
                       Assert.True(d.Ctl(Of TextBox)("txtDBF01").Visible)
                       Assert.Equal("0=Choose", d.Ctl(Of ComboBox)("cboDBF05").Text)
                       Assert.Equal(Date.Today.ToString("yyyy-MM-dd"), d.Ctl(Of TextBox)("txtDBF03").Text)
                       d.Type("txtDBF01", "S002")
                       d.Type("txtDBF02", "1")
                       d.Click("btnC03SaveCurrentRecord")
                       ' Only the first empty required field is reported, since the box list holds
                       ' a single entry.
                       Assert.Equal("Required field: >> Age|The field AGE must be filled in.", d.Boxes.Single())
                       d.Type("txtDBF04", "50")
                       d.Click("btnC03SaveCurrentRecord")
                       ' A sex list still on "0=Choose" counts as not filled in.
                       Assert.Equal("Required field: >> Sex|The field SEX must be filled in.", d.Boxes.Last())
                       ' Subject S002 and session 1 give the name DS_S0021.DST, which must not
                       ' exist after the refused saves.
                       Dim record = Path.Combine(d.Folder, "Data", "DS_S0021.DST")
                       Assert.False(File.Exists(record))
                       d.Ctl(Of ComboBox)("cboDBF05").Text = "Male"
                       d.Click("btnC03SaveCurrentRecord")
                       Assert.Contains(" <SEX> Male </SEX>", File.ReadAllLines(record))
                       ' The successful save adds no box, leaving the two earlier ones.
                       Assert.Equal(2, d.Boxes.Count)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FieldsAreCheckedAsTheyAreTyped()
        Driver.Run(Sub(d)
                       d.LogIn()
                       d.Click("btnC01CreateNewRecord")
                       ' Eleven characters are cut to the ten that the Subject ID field allows,
                       ' with one warning.
                       d.Type("txtDBF01", "S0012345678")
                       Assert.Equal("S001234567", d.Ctl(Of TextBox)("txtDBF01").Text)
                       ' A non-numeric age is cleared, not trimmed, and the bad text appears in
                       ' the warning.
                       d.Type("txtDBF04", "4x")
                       Assert.Equal("", d.Ctl(Of TextBox)("txtDBF04").Text)
                       ' A date typed as day-month-year is turned into yyyy-MM-dd: 05-12-2026
                       ' becomes 2026-12-05, with no box.
                       d.Type("txtDBF03", "05-12-2026")
                       Assert.Equal("2026-12-05", d.Ctl(Of TextBox)("txtDBF03").Text)
                       ' Month 13 cannot be a date, so the field is cleared and one date error is
                       ' shown.
                       d.Type("txtDBF03", "2026-13-45")
                       Assert.Equal("", d.Ctl(Of TextBox)("txtDBF03").Text)
                       Assert.Equal({"Text too long: >> Subject ID|The text is too long and is cut to the field length.",
                                     "Not a number: >> Age Value <4x>|Please enter a number.",
                                     "Date error: >> Test Date|This is not a valid date: >> yyyy-mm-dd"}, d.Boxes)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FileNameIsBuiltFromTheFileNameFieldsOfEachNewRecord()
        Driver.Run(Sub(d)
                       d.LogIn()
                       d.SaveRecord("S001", "42")
                       d.Click("btnC01CreateNewRecord")
                       ' The space in "S 02" becomes an underscore, and session "3" is appended,
                       ' giving DS_S_023.DST as soon as the fields change.
                       d.Type("txtDBF01", "S 02")
                       d.Type("txtDBF02", "3")
                       Assert.Equal(".\Data\DS_S_023.DST", d.Ctl(Of TextBox)("txtDBF07").Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadRefusesAFileThatIsNotARecord()
        Driver.Run(Sub(d)
                       d.LogIn()
                       d.FileToPick = Path.Combine(d.Folder, "Data", "notes.DST")
                       ' The file opens with <DIGITSPAN> and has no closing tag, so it is refused
                       ' at its first line.
                       File.WriteAllText(d.FileToPick, "<DIGITSPAN>" & vbCrLf & " <SUBJECT> X </SUBJECT>" & vbCrLf)
                       d.Click("btnC02LoadSavedRecord")
                       Assert.Equal({"Not a record At Line 1|The file " & d.FileToPick & " is not a Digit Span record."}, d.Boxes)
                       ' After the refusal the record fields stay hidden and empty.
                       Assert.False(d.Ctl(Of TextBox)("txtDBF01").Visible)
                       Assert.Equal("", d.Ctl(Of TextBox)("txtDBF01").Text)
                       ' The refused file is not held open.
                       File.WriteAllText(d.FileToPick, "")
                   End Sub)
    End Sub

    <Fact>
    Public Sub BrowseChoosesANewFileThatTheRecordIsSavedToAndCancelKeepsTheName()
        Driver.Run(Sub(d)
                       d.LogIn()
                       d.Click("btnC01CreateNewRecord")
                       d.Type("txtDBF01", "S002")
                       d.Type("txtDBF02", "2")
                       d.Type("txtDBF04", "50")
                       d.Ctl(Of ComboBox)("cboDBF05").Text = "Male"
                       ' With no file picked, browsing leaves the name built from subject S002 and
                       ' session 2.
                       d.Click("btnC04BrowseForFiles")
                       Assert.Equal(".\Data\DS_S0022.DST", d.Ctl(Of TextBox)("txtDBF07").Text)
                       d.FileToPick = Path.Combine(d.Folder, "Data", "chosen.DST")
                       ' A picked path replaces the built name, and the save then writes to that
                       ' path only.
                       d.Click("btnC04BrowseForFiles")
                       Assert.Equal(d.FileToPick, d.Ctl(Of TextBox)("txtDBF07").Text)
                       d.Click("btnC03SaveCurrentRecord")
                       Assert.Empty(d.Boxes)
                       Assert.Contains(" <SUBJECT> S002 </SUBJECT>", File.ReadAllLines(d.FileToPick))
                       ' The built name was never written, so browsing really redirects the save.
                       Assert.False(File.Exists(Path.Combine(d.Folder, "Data", "DS_S0022.DST")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub CancelAsksWhileTheRecordIsUnsavedThenClearsIt()
        Driver.Run(Sub(d)
                       d.LogIn()
                       d.Click("btnC01CreateNewRecord")
                       d.Type("txtDBF01", "S001")
                       ' Cancel on the first prompt keeps the typed subject.
                       d.Answers.Enqueue(DialogResult.Cancel)
                       d.Click("btnC05CancelRecord")
                       Assert.Equal("S001", d.Ctl(Of TextBox)("txtDBF01").Text)
                       ' The second prompt is not answered with Cancel, so the record is cleared
                       ' and hidden.
                       d.Click("btnC05CancelRecord")
                       Assert.Equal(2, d.Boxes.Count)
                       Assert.All(d.Boxes, Sub(b) Assert.Equal("Record not saved|The current record is not saved. Go on and lose the changes?", b))
                       Assert.Equal("", d.Ctl(Of TextBox)("txtDBF01").Text)
                       Assert.False(d.Ctl(Of TextBox)("txtDBF01").Visible)
                   End Sub)
    End Sub
End Class
