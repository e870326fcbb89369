''' <summary>The Reports tab: current options and the batch conversion of saved records.</summary>
Public Class ReportsTests

    ''' <summary>
    ''' This INI line points the saved-reports path at the Reports folder under the test folder.
    ''' </summary>
    Private Shared ReadOnly ReportsFolder As String() = {"[SavedReportsPath]=.\Reports\"}

    ''' <summary>Saves two records through the form and moves them to the reports folder.</summary>
    Private Shared Sub SaveTwoRecordsForReports(d As Driver)
        d.LogIn()
        Directory.CreateDirectory(Path.Combine(d.Folder, "Reports"))
        ' Both records are saved to Data through the form, then moved into Reports so the batch
        ' conversion finds them there.
        For Each record In {d.SaveRecord("S001", "42"), d.SaveRecord("S002", "37")}
            File.Move(record, Path.Combine(d.Folder, "Reports", Path.GetFileName(record)))
        Next
        ' Tab index 4 is "Reports / Options".
        d.ClickTab(4)
    End Sub

    <Fact>
    Public Sub BatchConvertsEachSavedRecordIntoACumulativeLineAndSkipsAFileThatIsNotOne()
        Driver.Run(Sub(d)
                       SaveTwoRecordsForReports(d)
                       Dim options = d.Ctl(Of TextBox)("txtE01CurrentOptionsList").Text
                       Assert.Contains("Username = ADMIN", options)
                       Assert.Contains("Report Path = .\Reports\", options)
                       Assert.Contains("Results File = .\Data\DigitSpanResults.DAT", options)

                       ' A file that starts like a record but is not one is put among the real
                       ' records to check that the batch skips it.
                       File.WriteAllText(Path.Combine(d.Folder, "Reports", "notes.DST"), "<DIGITSPAN>" & vbCrLf)
                       d.Click("btnE50ConvertDSTToDAT")
                       ' The batch asks once, reports the bad file without stopping, and ends with
                       ' a completion box.
                       Assert.Equal({"Convert saved records|Every record in .\Reports\ is added to .\Data\DigitSpanResults.DAT. Go on?",
                                     "Not a record At Line 1|The file .\Reports\notes.DST is not a Digit Span record.",
                                     "Convert saved records|All saved records were converted."}, d.Boxes)
                       ' The lines are sorted because the test does not rely on the order in which
                       ' files are converted.
                       Dim lines = File.ReadAllLines(Path.Combine(d.Folder, "Data", "DigitSpanResults.DAT")).OrderBy(Function(l) l).ToArray()
                       Assert.Equal(2, lines.Length)
                       ' Each line pads the subject to 10 characters, the session to 2 and the age
                       ' to 3, with fields split by bars.
                       Assert.StartsWith("S001      |1 |" & Date.Today.ToString("yyyy-MM-dd") & "|42 |Female    |", lines(0))
                       Assert.StartsWith("S002      |1 |" & Date.Today.ToString("yyyy-MM-dd") & "|37 |Female    |", lines(1))
                   End Sub, ini:=ReportsFolder)
    End Sub

    <Fact>
    Public Sub CancelConvertsNothing()
        Driver.Run(Sub(d)
                       SaveTwoRecordsForReports(d)
                       ' Cancel on the confirmation stops the batch before any results file is
                       ' created.
                       d.Answers.Enqueue(DialogResult.Cancel)
                       d.Click("btnE50ConvertDSTToDAT")
                       Assert.Single(d.Boxes)
                       Assert.False(File.Exists(Path.Combine(d.Folder, "Data", "DigitSpanResults.DAT")))
                   End Sub, ini:=ReportsFolder)
    End Sub
End Class
