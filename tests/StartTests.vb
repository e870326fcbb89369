''' <summary>Start-up from the shipped INI and catalog, and the Exit tab.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartsOnTheExitTabWithTheCatalogsCaptions()
        Driver.Run(Sub(d)
                       Dim tabs = d.Ctl(Of TabControl)("TabCtlDigitSpanTest")
                       ' The tab captions and the window title come from the shipped catalog, and
                       ' the form starts on tab 0, Exit.
                       Assert.Equal({"Exit", "Login", "Demographics", "Digit Span Test", "Reports / Options"},
                                    tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
                       Assert.Equal(0, tabs.SelectedIndex)
                       Assert.Equal("Digit Span 1.0", d.Form.Text)
                       Assert.Contains("Please login by clicking", d.Ctl(Of Label)("lblCopyrightNotice").Text)
                       ' Counting i from 0 to 9, (i + 1) Mod 10 reads buttons 1 to 9 then 0, so
                       ' their captions join into "1234567890".
                       Assert.Equal("1234567890", String.Concat(Enumerable.Range(0, 10).Select(Function(i) d.Ctl(Of Button)("btnD05_" & ((i + 1) Mod 10)).Text)))
                       Assert.Equal({"Help", "<Back", "Next"}, {d.Ctl(Of Button)("btnD05_Help").Text, d.Ctl(Of Button)("btnD05_BackSpace").Text, d.Ctl(Of Button)("btnD05_Next").Text})
                       Assert.Empty(d.Boxes)
                   End Sub)
    End Sub

    <Fact>
    Public Sub StartsWithAnEmptyPathWhileDrivesAreAdjusted()
        Driver.Run(Sub(d)
                       ' With drive adjustment turned off, the empty batch path stays empty, while
                       ' the client data path starts with the first character of the test folder.
                       Assert.Equal("", d.Field("spvBatchProcessingPath"))
                       Assert.Equal(d.Folder.Substring(0, 1) & "\Data\", d.Field("spvClientDataPath"))
                       Assert.Empty(d.Boxes)
                   End Sub, ini:={"[OverrideApplicationDriveAdjustment]=No", "[BatchProcessingPath]="})
    End Sub

    <Fact>
    Public Sub ExitButtonClosesWithoutAskingWhileTheCloseBoxAsks()
        Driver.Run(Sub(d)
                       ' The close box asks before closing; Cancel keeps the form, and the second
                       ' close, not cancelled, completes it.
                       d.Answers.Enqueue(DialogResult.Cancel)
                       d.Form.Close()
                       d.Form.Close()
                       Assert.Equal(2, d.Boxes.Count)
                       Assert.All(d.Boxes, Sub(b) Assert.Equal("Exit Digit Span|Do you want to exit Digit Span?", b))
                       ' Closings counts only the closes that went through, so the cancelled one
                       ' is not counted.
                       Assert.Equal(1, d.Closings)

                       ' The Exit button closes without adding a prompt, so the box count stays at
                       ' 2.
                       d.Click("btnA01ExitDigitSpan")
                       Assert.Equal(2, d.Closings)
                       Assert.Equal(2, d.Boxes.Count)
                   End Sub)
    End Sub
End Class
