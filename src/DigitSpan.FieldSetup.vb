Partial Public Class DigitSpan
    Inherits Form

    ''' <summary>
    ''' Returns the value that follows a tag in one message line, or the text "Empty" when the tag
    ''' or its value is absent.
    ''' </summary>
    Private Function spvGetXMLValue(ByVal sAnyString As String, ByVal sValueTag As String) As String
        'this function accepts a XML tag and gets the value after it.
        Dim sWorkingString As String
        Dim sValueTagLoc As String
        ' The " :::" tail is a sentinel. It always leaves a space for the unquoted search to stop
        ' at, and its four characters are why the length tests below compare with 4.
        sWorkingString = Trim(sAnyString) & " :::"
        sValueTagLoc = Trim(sValueTag)

        Try
            ' A tag of one character or none is never looked up.
            If Len(sValueTagLoc) > 1 Then
                Dim ivtLoc As Integer
                'if it finds the value tag e.g. "MyValue" then returns the string starting from 
                'the value tag to the end: MyValue is this is the value
                ivtLoc = InStr(sWorkingString, sValueTagLoc)

                If ivtLoc > 0 Then
                    sWorkingString = Mid(sWorkingString, ivtLoc + Len(sValueTag))
                    sWorkingString = spvRemoveEqualSignsAndLeadingSpace(sWorkingString)


                    ' More than four characters means something is left besides the sentinel.
                    If Len(sWorkingString) > 4 Then
                        Dim DelimiterChar As String = Strings.Left(sWorkingString, 1) 'get first char
                        ' A value that starts with a single or double quote runs to the next
                        ' matching quote. Any other value runs to the next space.
                        If InStr("'" & Chr(34), DelimiterChar) = 0 Then DelimiterChar = " "
                        If DelimiterChar <> " " Then
                            sWorkingString = Mid(sWorkingString, 2)
                            ' An opening quote followed only by the sentinel is treated as no
                            ' value.
                            If sWorkingString = " :::" Then Return "Empty"

                            Dim loc As Integer
                            loc = InStr(sWorkingString, DelimiterChar)
                            If loc < 1 Then Return "Empty"
                            ' If the remaining text is "0102" Type=TX :::, the delimiter is a
                            ' double quote and the result is 0102.
                            Return Strings.Left(sWorkingString, loc - 1)
                        Else
                            If Len(sWorkingString) > 4 Then Return Trim(Strings.Left(sWorkingString, InStr(sWorkingString, " ") - 1))
                        End If
                    End If
                    Return "Empty"
                Else
                    Return "Empty"
                End If
            End If
            Return "Empty"
        Catch ex As Exception
            'since it is likely the msg file does not have an item so just return empty.
        End Try
        ' "Empty" is the only not-found result, so a field whose value is literally Empty cannot
        ' be told apart from a missing one. Exceptions are swallowed and give the same result.
        Return "Empty"
    End Function

    ''' <summary>
    ''' Stops the program at once if the INI file is missing. The current INI name is recorded only
    ''' when the file exists.
    ''' </summary>
    Private Sub CheckForEssentialFiles()

        ' End ends the process at once, so the assignment below is never reached when the file is
        ' missing.
        If Not My.Computer.FileSystem.FileExists(spvCurFullINIFileName) Then
            MsgBox("DigitSpan Fatal Error FE001 Can't find INI file " & spvCurFullINIFileName, MsgBoxStyle.Critical, "DigitSpan FE001 Can't find INI file. Program will End.")

            End    'not able to find the User files directory. This directory is where all 
            '.ini and data files are stored.  This may be the first time
            'the program is being run and they forgot to make this directory.
        End If
        '--------------------------------------------------------------
        sINI_CurrentINIFullFileName = spvCurFullINIFileName 'present name of ini file 11-15-2016
        '**********************************************************************************
    End Sub

    Private Function spvAddQuotes(ByVal sAnyString As String) As String
        Return ChrW(34) & sAnyString & ChrW(34)
    End Function

    ''' <summary>
    ''' Builds the demographic page from the message entries DBF00 to DBFnn. DBF00 supplies NFields,
    ''' and each later entry describes one field.
    ''' </summary>
    Private Sub ProcessDBFLines()

        ''this contains the texts of each of the DBF placements
        ''DBF is the control prefix for text comboboxes
        ''txt on the other hand is a textbox
        '-------------------------------------------------------------------------------------------

        Dim ylocations(5) As Integer
        ylocations(1) = 10 'TxtDBF01.Top
        ' Rows split the page height into fifths; for a 500-pixel page the tops are 10, 100, 200,
        ' 300 and 400. Index 0 is never set, so it stays 0.
        ylocations(2) = pgC00DemographicsPage.Height / 5 * 1
        ylocations(3) = pgC00DemographicsPage.Height / 5 * 2
        ylocations(4) = pgC00DemographicsPage.Height / 5 * 3
        ylocations(5) = pgC00DemographicsPage.Height / 5 * 4
        '-------------------------
        Dim xLocations(4) As Integer
        xLocations(1) = 10 'txtDBF01.Left
        ' Columns split the width into quarters; an 800-pixel page gives 10, 200, 400 and 600.
        xLocations(2) = pgC00DemographicsPage.Width / 4 * 1
        xLocations(3) = pgC00DemographicsPage.Width / 4 * 2
        xLocations(4) = pgC00DemographicsPage.Width / 4 * 3

        Dim sChoicesLeft As String
        Dim ctrlname, lblNm As String
        Dim sChoiceSeparator As String 'delimiter of the list of valid items
        Dim TheFont As Font

        'this placement of the items is not automatic. E.g MyValue10x20:xxxxx means put this value in row 10 column 20, the appearance of
        'XML items is: ItemName="Value"
        'thus row is the first value left justifed and column is the next 2 right justifed e.g. 1e becomes 01e and 1 becomes 01 
        'XYZ RowCol = "00" Each has a name that is the header item DBF01 etc
        'the code associated with that name is at the left edge 9 lines and 14 columns for instance  Row9Col14x., 
        Dim iDBFItem As Integer
        Dim spText As String = sMSG_GetMessageText("DBF00")
        Dim spvNumberOfDBFItemsString As String = spvGetXMLValue(spText, "NFields")

        ' Both checks must pass before Val, because Val of text that is not a number would quietly
        ' give 0.
        If spvNumberOfDBFItemsString = "Empty" Then
            FatalError(sMSG_GetMessageText("FE004"), sMSG_GetMessageText("TI004")) 'FE004-CANNOT FIND THE FIELDS
        End If

        If Not IsNumeric(spvNumberOfDBFItemsString) Then FatalError(sMSG_GetMessageText("FE005"), sMSG_GetMessageText("TI005")) 'FE005-NUMBER OF O=FIELDS IS NOT A NUMERIC VALUE

        ipvNumberOfDBFItems = Val(spvNumberOfDBFItemsString)

        Dim ivTDBFItems As Integer = 1
        'this eliminates all DBF boxes (Text database) just to make all of them invisible. These will set to visible only 
        'if they in fact are used on the screen
        For ivTDBFItems = 1 To ipvNumberOfDBFItems
            ' Every txtDBFnn and cboDBFnn up to NFields must already exist on the page. A missing
            ' name returns Nothing and the property set throws. The two-digit format gives "01" to
            ' "99".
            pgC00DemographicsPage.Controls("txtDBF" & Format(ivTDBFItems, "00")).Visible = False
            pgC00DemographicsPage.Controls("cboDBF" & Format(ivTDBFItems, "00")).Visible = False
        Next


        For iDBFItem = 1 To ipvNumberOfDBFItems
            spvDBFItems(iDBFItem) = sMSG_GetMessageText("DBF" & Format(iDBFItem, "00"))
            '**********************************************************************************
            'get the name of this set of XML text: e.g. AdmittingPhysician
            '**********************************************************************************
            '"RowCol=14x19"
            spvDBFRowCols(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "RowCol")
            '**********************************************************************************
            '"VName=NewPatient"
            spvDBFVNames(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "VName")
            ' Records the text box name for a RESULTS field whatever its Type is.
            If spvDBFVNames(iDBFItem) = "RESULTS" Then spvDBF_ResultsLoc = "txtDBF" & iDBFItem.ToString("00")
            '**********************************************************************************
            spvDBFTypes(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Type")
            '**********************************************************************************
            If spvDBFTypes(iDBFItem) <> "HD" Then
                spvDBFLabels(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Label")
                '**********************************************************************************
                spvDBFLens(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Len")
                '**********************************************************************************
                spvDBFRequireds(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Required")
                '**********************************************************************************
                spvDBFRanges(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Range")
                '**********************************************************************************
                spvDBFValids(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Valid").Replace(ChrW(34), "")
                '**********************************************************************************
                spvDBFFormats(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "Format")
                '**********************************************************************************
                spvDBFWidthAndHeight(iDBFItem) = spvGetXMLValue(spvDBFItems(iDBFItem), "WidHgt")
                ' When WidHgt is missing, the default is Len times 9 as three digits followed by
                ' the height of TxtDBF01 as three digits. Len 20 with a 26-pixel box gives
                ' "180026". Len must then be numeric, and Len times 9 must stay below 1000 (Len up
                ' to 111) so the width still fits the three-character split.
                If spvDBFWidthAndHeight(iDBFItem) = "Empty" Then spvDBFWidthAndHeight(iDBFItem) = (spvDBFLens(iDBFItem) * 9).ToString("000") & pgC00DemographicsPage.Controls("TxtDBF01").Height.ToString("000")
                '**********************************************************************************
            End If


            ' A new font is made for each field and shared by its label and its control.
            TheFont = New Font("Microsoft Sans Serif", 12)

            If spvDBFTypes(iDBFItem) <> "HD" Then
                '************************************************************************************
                'there will be a lblNm that is associated with each of the DBF variables or data
                '************************************************************************************
                lblNm = "lblDBF" & Format(iDBFItem, "00")
                ' The label is created at run time and must be added before Controls(lblNm) can
                ' find it below.
                Dim LabelControlVar As New Label
                LabelControlVar.Name = lblNm
                LabelControlVar.BackColor = Color.Transparent
                LabelControlVar.ForeColor = Color.Blue
                LabelControlVar.Font = TheFont
                ' AutoSize makes the label height follow the font, and that height sets where the
                ' control sits beneath it.
                LabelControlVar.AutoSize = True
                pgC00DemographicsPage.Controls.Add(LabelControlVar)
                '*******************************
                pgC00DemographicsPage.Controls(lblNm).Top = ylocations(Val(Mid(spvDBFRowCols(iDBFItem), 1, 2)))
                pgC00DemographicsPage.Controls(lblNm).Left = xLocations(Val(Mid(spvDBFRowCols(iDBFItem), 3, 2)))
                '************************************************************************************
                'this is the text contained on the left of this control. It will likely identify it with the field name as 
                'described in the database documentation
                pgC00DemographicsPage.Controls(lblNm).Text = spvDBFLabels(iDBFItem)

                Select Case spvDBFTypes(iDBFItem)
                    Case "TX", "NT", "DT", "RE", "FN", "RO"
                        'this sets up the area where information relating to the control is displayed
                        'and edited
                        ctrlname = "txtDBF" & Format(iDBFItem, "00")
                        spvDBFControlName(iDBFItem) = ctrlname
                        ' This method never makes the control visible again.
                        pgC00DemographicsPage.Controls(ctrlname).Visible = False
                        pgC00DemographicsPage.Controls(ctrlname).BackColor = Color.Tan
                        pgC00DemographicsPage.Controls(ctrlname).ForeColor = Color.Black
                        ' The Tag holds the field number as two digits, for example "07".
                        pgC00DemographicsPage.Controls(ctrlname).Tag = Format(iDBFItem, "00")
                        pgC00DemographicsPage.Controls(ctrlname).Font = TheFont
                        ' Puts the control one pixel below its label and two pixels to the right
                        ' of the column edge.
                        pgC00DemographicsPage.Controls(ctrlname).Top = ylocations(Val(Mid(spvDBFRowCols(iDBFItem), 1, 2))) + pgC00DemographicsPage.Controls(lblNm).Height + 1
                        pgC00DemographicsPage.Controls(ctrlname).Left = xLocations(Val(Mid(spvDBFRowCols(iDBFItem), 3, 2))) + 2
                        ' WidHgt is read as fixed-width text: the first three characters are the
                        ' width and the next three the height, so "300060" gives 300 by 60. A
                        ' value shorter than six characters makes Substring throw.
                        pgC00DemographicsPage.Controls(ctrlname).Width = Val(spvDBFWidthAndHeight(iDBFItem).Substring(0, 3))
                        pgC00DemographicsPage.Controls(ctrlname).Height = Val(spvDBFWidthAndHeight(iDBFItem).Substring(3, 3))
                        '************************************************************************************
                        pgC00DemographicsPage.Controls(ctrlname).TabIndex = iDBFItem
                        '************************************************************************************
                        If spvDBFTypes(iDBFItem) = "RE" Or spvDBFTypes(iDBFItem) = "RO" Then
                            'you want to tell it this control is dynamicand mark it as read only so that
                            'the ontextchange does not ask fro a store. This dynamic type of control is used for
                            'rating scales and the like.  if you enter information in it you will store the data in 
                            'an ancillary table/file. You will use the primary key associated with the event to track 
                            'them.  [Table.Event 20190418 :999 (event) 05 (type of task) original response time maybe
                            'random number, aim, or sequence, correct answer, or other score info]
                            'each control handles one of these functions -- df7is an original response time to task on event 20190418
                            Select Case iDBFItem
                                Case 1 : txtDBF01.ReadOnly = True
                                Case 2 : txtDBF02.ReadOnly = True
                                Case 3 : txtDBF03.ReadOnly = True
                                Case 4 : txtDBF04.ReadOnly = True
                                Case 5 : txtDBF05.ReadOnly = True
                                Case 6 : txtDBF06.ReadOnly = True
                                Case 7 : txtDBF07.ReadOnly = True
                                Case 8 : txtDBF08.ReadOnly = True
                                Case 9 : txtDBF09.ReadOnly = True
                                Case 10 : txtDBF10.ReadOnly = True
                                Case 11 : txtDBF11.ReadOnly = True
                                Case 12 : txtDBF12.ReadOnly = True
                                Case 13 : txtDBF13.ReadOnly = True
                                Case 14 : txtDBF14.ReadOnly = True
                                Case 15 : txtDBF15.ReadOnly = True
                                Case 16 : txtDBF16.ReadOnly = True
                                Case 17 : txtDBF17.ReadOnly = True
                                Case 18 : txtDBF18.ReadOnly = True
                                Case 19 : txtDBF19.ReadOnly = True
                                Case 20 : txtDBF20.ReadOnly = True
                            End Select
                            pgC00DemographicsPage.Controls(ctrlname).BackColor = Color.Moccasin
                        End If
                        ' Searches the raw item line rather than going through spvGetXMLValue, so
                        ' the text "Scrollbars=B" anywhere in the line turns scroll bars on.
                        If InStr(spvDBFItems(iDBFItem), "Scrollbars=B") Then
                            Select Case iDBFItem
                                Case 1 : txtDBF01.ScrollBars = ScrollBars.Both
                                Case 2 : txtDBF02.ScrollBars = ScrollBars.Both
                                Case 3 : txtDBF03.ScrollBars = ScrollBars.Both
                                Case 4 : txtDBF04.ScrollBars = ScrollBars.Both
                                Case 5 : txtDBF05.ScrollBars = ScrollBars.Both
                                Case 6 : txtDBF06.ScrollBars = ScrollBars.Both
                                Case 7 : txtDBF07.ScrollBars = ScrollBars.Both
                                Case 8 : txtDBF08.ScrollBars = ScrollBars.Both
                                Case 9 : txtDBF09.ScrollBars = ScrollBars.Both
                                Case 10 : txtDBF10.ScrollBars = ScrollBars.Both
                                Case 11 : txtDBF11.ScrollBars = ScrollBars.Both
                                Case 12 : txtDBF12.ScrollBars = ScrollBars.Both
                                Case 13 : txtDBF13.ScrollBars = ScrollBars.Both
                                Case 14 : txtDBF14.ScrollBars = ScrollBars.Both
                                Case 15 : txtDBF15.ScrollBars = ScrollBars.Both
                                Case 16 : txtDBF16.ScrollBars = ScrollBars.Both
                                Case 17 : txtDBF17.ScrollBars = ScrollBars.Both
                                Case 18 : txtDBF18.ScrollBars = ScrollBars.Both
                                Case 19 : txtDBF19.ScrollBars = ScrollBars.Both
                                Case 20 : txtDBF20.ScrollBars = ScrollBars.Both
                            End Select
                            pgC00DemographicsPage.Controls(ctrlname).BackColor = Color.Moccasin
                        End If

                        If spvDBFTypes(iDBFItem) = "FN" Then
                            ' The dialog Tag names the text box that gets the chosen path. With
                            ' several FN fields, the last one takes both the Tag and the button
                            ' position.
                            dlgC04BrowseForLocation.Tag = "txtDBF" & iDBFItem.ToString("00")
                            btnC04BrowseForFiles.Top = pgC00DemographicsPage.Controls(ctrlname).Top
                            ' The browse button sits 10 pixels to the right of the text box, on
                            ' the same top line.
                            btnC04BrowseForFiles.Left = pgC00DemographicsPage.Controls(ctrlname).Width + pgC00DemographicsPage.Controls(ctrlname).Left + 10
                        End If

                    ' No control is set up and spvDBFControlName is not filled for this type; only
                    ' the label is shown.
                    Case "LB" 'this sets up the area where information relating to a lookup type of control is displayed
                        'mostly used for presenting choices like location of subject in the house
                        'and edited

                    Case "CB" 'thsi type of control (combobox) lets you pick a limited set of options that are either
                        'each events relating to a set of information (now including @ term)

                        ctrlname = "cboDBF" & Format(iDBFItem, "00")
                        spvDBFControlName(iDBFItem) = ctrlname
                        pgC00DemographicsPage.Controls(ctrlname).Visible = False
                        pgC00DemographicsPage.Controls(ctrlname).BackColor = Color.Beige
                        pgC00DemographicsPage.Controls(ctrlname).ForeColor = Color.Black
                        ' Width is Len times 11, so Len 10 gives 110. A missing Len gives
                        ' Val("Empty") = 0.
                        pgC00DemographicsPage.Controls(ctrlname).Width = Val(spvDBFLens(iDBFItem)) * 11
                        pgC00DemographicsPage.Controls(ctrlname).Tag = Format(iDBFItem, "00")
                        pgC00DemographicsPage.Controls(ctrlname).Font = TheFont


                        ' The first character of the Valid list is its separator, and every choice
                        ' must end with that separator. With "|Male|Female|" the separator is "|"
                        ' and the choices are Male and Female. A last choice with no closing
                        ' separator makes InStr return 0 and Left throw. A CB field with no Valid
                        ' entry gets "Empty" here, which has no closing separator.
                        sChoiceSeparator = Strings.Left(spvDBFValids(iDBFItem), 1)
                        sChoicesLeft = Mid(spvDBFValids(iDBFItem), 2)
                        'now you will add items to the combobox (with each field has its own unique list for cbo's). These are stored in the
                        'header file accessed above. iDBFItem marks which field will be addressed here 
                        While Len(sChoicesLeft) > 0
                            ' Controls() returns a plain Control, which has no Items or
                            ' DropDownStyle, so each combo box is reached by its own field. Only
                            ' fields 1 to 20 get their choices.
                            Select Case iDBFItem
                                Case 1 : cboDBF01.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF01.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF01.AutoCompleteMode = AutoCompleteMode.Suggest
                                    ' DropDownList limits the entry to the listed choices.
                                    cboDBF01.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 2 : cboDBF02.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF02.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF02.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF02.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 3 : cboDBF03.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF03.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF03.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF03.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 4 : cboDBF04.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF04.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF04.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF04.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 5 : cboDBF05.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF05.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF05.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF05.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 6 : cboDBF06.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF06.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF06.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF06.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 7 : cboDBF07.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF07.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF07.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF07.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 8 : cboDBF08.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF08.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF08.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF08.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 9 : cboDBF09.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF09.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF09.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF09.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 10 : cboDBF10.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF10.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF10.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF10.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 11 : cboDBF11.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF11.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF11.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF11.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 12 : cboDBF12.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF12.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF12.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF12.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 13 : cboDBF13.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF13.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF13.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF13.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 14 : cboDBF14.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF14.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF14.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF14.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 15 : cboDBF15.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF15.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF15.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF15.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 16 : cboDBF16.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF16.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF16.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF16.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 17 : cboDBF17.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF17.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF17.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF17.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 18 : cboDBF18.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF18.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF18.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF18.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 19 : cboDBF19.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF19.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF19.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF19.DropDownStyle = ComboBoxStyle.DropDownList
                                Case 20 : cboDBF20.Items.Add(Strings.Left(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) - 1))
                                    cboDBF20.AutoCompleteSource = AutoCompleteSource.ListItems
                                    cboDBF20.AutoCompleteMode = AutoCompleteMode.Suggest
                                    cboDBF20.DropDownStyle = ComboBoxStyle.DropDownList
                            End Select
                            ' Moves past the choice just added. The loop ends once nothing is left
                            ' after the last separator.
                            If sChoicesLeft = sChoiceSeparator Then
                                sChoicesLeft = ""
                            Else
                                sChoicesLeft = Mid(sChoicesLeft, InStr(sChoicesLeft, sChoiceSeparator) + 1)
                            End If
                        End While
                        '****************************************
                        pgC00DemographicsPage.Controls(ctrlname).Top = ylocations(Val(Mid(spvDBFRowCols(iDBFItem), 1, 2))) + pgC00DemographicsPage.Controls(lblNm).Height + 1
                        pgC00DemographicsPage.Controls(ctrlname).Left = xLocations(Val(Mid(spvDBFRowCols(iDBFItem), 3, 2))) + 2
                        '************************************************************************************
                        pgC00DemographicsPage.Controls(ctrlname).TabIndex = iDBFItem
                        '************************************************************************************
                        'disable data entry controls if this is not a data entry option
                        btnC03SaveCurrentRecord.Visible = False
                        btnC05CancelRecord.Visible = False
                        btnC04BrowseForFiles.Visible = False
                End Select

            End If


        Next
    End Sub
End Class
