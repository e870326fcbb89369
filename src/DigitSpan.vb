<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DigitSpan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The designer fields below stay Nothing until InitializeComponent creates them, so no control
    ''' may be used before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, and managed components
            ' must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its handle even if disposing a
            ' component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dlgC02BrowseForFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbD05Keyboard As System.Windows.Forms.GroupBox
    Friend WithEvents txtD01InstructionsPanel As System.Windows.Forms.TextBox
    Friend WithEvents btnD05_Help As System.Windows.Forms.Button
    Friend WithEvents btnD05_Clear As System.Windows.Forms.Button
    Friend WithEvents btnD05_0 As System.Windows.Forms.Button
    Friend WithEvents btnD05_8 As System.Windows.Forms.Button
    Friend WithEvents btnD05_9 As System.Windows.Forms.Button
    Friend WithEvents btnD05_7 As System.Windows.Forms.Button
    Friend WithEvents btnD05_6 As System.Windows.Forms.Button
    Friend WithEvents btnD05_5 As System.Windows.Forms.Button
    Friend WithEvents btnD05_4 As System.Windows.Forms.Button
    Friend WithEvents btnD05_3 As System.Windows.Forms.Button
    Friend WithEvents btnD05_2 As System.Windows.Forms.Button
    Friend WithEvents btnD05_1 As System.Windows.Forms.Button
    Friend WithEvents lblD05DisplayArea As System.Windows.Forms.Label
    Friend WithEvents btnD05_Next As System.Windows.Forms.Button
    Friend WithEvents lblD20SingleDigit As System.Windows.Forms.Label
    Friend WithEvents timD19TimerControl As System.Windows.Forms.Timer
    Friend WithEvents btnD05_BackSpace As System.Windows.Forms.Button
    Friend WithEvents btnD01StartTestV2 As System.Windows.Forms.Button
    Friend WithEvents txtE01CurrentOptionsList As System.Windows.Forms.TextBox
    Friend WithEvents lblDataAutoSaved As System.Windows.Forms.Label
    Friend WithEvents lblVersionInfo As System.Windows.Forms.Label
    Friend WithEvents btnC05CancelRecord As System.Windows.Forms.Button
    Friend WithEvents btnE50ConvertDSTToDAT As System.Windows.Forms.Button

    ' Application Drive information

    Dim spvCurDrive As String = Microsoft.VisualBasic.Left(Application.StartupPath, 2)
    Dim spvCurPath As String = Application.StartupPath

    ' INI file information

    Dim spvCurINIFileName As String = "DigitSpan.INI"
    ''' <summary>
    ''' The INI is looked for only beside the executable, so the program folder must hold
    ''' DigitSpan.INI.
    ''' </summary>
    Dim spvCurFullINIFileName As String = spvCurPath + "\" + spvCurINIFileName

    ' Message file information

    Const ipvcErrorMessageCodeLen As Integer = 5
    Const ipvcMaxMessages = 1000

    Dim spvCurMessageFileName As String = "DigitSpanMessages.XML"
    Dim spvCurFullMessageFile As String = spvCurPath + "\" + spvCurMessageFileName

    ' These character arrays give the type of keyboard usable during this program format

    Dim spvAllowedKeyboardKeys As String = "0123456789NHEB"
    Dim spvAllowedNumberKeys As String = "0123456789"
    Dim spvKeyForNextSubtest As String = "N"
    Dim spvKeyForHelpKey As String = "H"
    Dim spvKeyForBackSpaceKey As String = "<"
    Dim spvKeyForAsterisk As String = "*"


    ' non-menu form-based actions
    ' ///////////////////////////
    Dim bpvA01ExitButtonPressed As Boolean = False
    Dim bpvCalledFromA01Exit As Boolean = False

    ' Copyright information (for splash screen)
    ' -----------------------------------------

    Const spvcCopyright1a As String = "D I G I T - S P A N"
    Const spvcCopyright2a As String = "Test"
    Const spvcCopyright3a As String = "Please login by clicking"
    Const spvcCopyright4a As String = "on the Login Tab above"
    Const spvcCopyright3b As String = "Logged in as"
    Const spvcCopyright4b As String = ""
    Const spvcCopyright5a As String = ""
    Const spvcCopyright6a As String = "(c) Copyright 2013"
    Const spvcCopyright7a As String = "James P. Cysato, PhD"


    ' Variables needed for DBF Functinality (IO + validations)
    ' --------------------------------------------------------
    Dim ipvNumberOfDBFItems As Integer = 0
    Const ipvcMAXDBFItems As Integer = 100
    ''' <summary>
    ''' VB bounds are inclusive, so each of these arrays holds 101 slots, indices 0 to 100, one per
    ''' DBF item in parallel.
    ''' </summary>
    Dim spvDBFItems(ipvcMAXDBFItems) As String
    Dim spvDBFRowCols(ipvcMAXDBFItems) As String
    Dim spvDBFValues(ipvcMAXDBFItems) As String
    Dim spvDBFVNames(ipvcMAXDBFItems) As String
    Dim spvDBFTypes(ipvcMAXDBFItems) As String
    Dim spvDBFLabels(ipvcMAXDBFItems) As String
    Dim spvDBFRequireds(ipvcMAXDBFItems) As String
    Dim spvDBFLens(ipvcMAXDBFItems) As String
    Dim spvDBFRanges(ipvcMAXDBFItems) As String
    Dim spvDBFValids(ipvcMAXDBFItems) As String
    Dim spvDBFFormats(ipvcMAXDBFItems) As String
    Dim spvDBFWidthAndHeight(ipvcMAXDBFItems) As String
    Dim spvDBFControlName(ipvcMAXDBFItems) As String


    ' File control items:

    Dim bpvDBFCurrentRecordSaved As Boolean = True
    Dim bpvDBFSuppressFileNameUpdates As Boolean = False
    Dim bpvDBFUpdatingFileName As Boolean = False
    Dim spvDBFCurrentUserFileName As String = ""
    Dim spvDBFCurrentExternalFileName As String = ""
    Dim spvDBFCurrentCumulativeFile As String = ""

    ' These plus-prompt flags define whether writing a record
    'or resetting the entire screen occurs after asking the user if he is sure

    Const bpvDBFNoPrompt = False
    Const bpvDBFPrompt = True

    ' These flags specify whether .DAT/.DST files are written (these are used when data are saved).

    Const bpvDBFNoWriteDAT = False
    Const bpvDBFWriteDat = True
    Const bpvDBFNoWriteDST = False
    Const bpvDBFWriteDST = True

    ' The file-specific CBO's and TXT's give views of a given database; this context variable defines the source of any modifications

    ' Variables relevant to the DBF-type setting, processing, and reading; even though labels and question types might differ, many of the
    'DBFs follow the same general form and contain similar labels, questions, and answer types.  Therefore, instead of replecating code, like
    'error checking and validation, the types of this screen actions matter, NOT the specific contents.

    Dim epvDBFCurrentContext As ipvDBFCurrentContext = ipvDBFCurrentContext.ipvDBF_0_NoContextSelected

    Dim bpvDBFSkipDataValidation As Boolean = False


    ' Message file information


    Const sMSG_DIGITSPANMSGSFile As String = "DigitSpanMsgs.Txt"
    Const iMSG_MaxSystemMessages As Integer = 1000
    Const iMSG_CodeLen As Integer = 4

    Dim sMSG_MessageFilePath As String = My.Application.Info.DirectoryPath
    Dim sMSG_MessageFileFullPath As String = sMSG_MessageFilePath & "\" & sMSG_DIGITSPANMSGSFile

    Dim spvMSG_SystemMessages(iMSG_MaxSystemMessages) As String
    Dim ipvMSG_NMessages As Integer = 0


    ' Enryption/desryption defaults and variables
    ' -------------------------------------------

    Const sENC_Null As String = ""

    Dim iENC_CypherStringStart As Integer = 0
    Dim sENC_CypherString As String = ""


    ' INI FILE INFORMATION SPECIFIC TO THIS APPLICATION:


    Dim sINI_CurrentINIFullFileName As String = ""
    Dim sINI_CurrentApplicationPath As String = My.Application.Info.DirectoryPath
    Dim sINI_AlternateApplicationPath As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Starts False and the alternate path starts equal to the application path, so both paths
    ''' coincide until settings change them.
    ''' </summary>
    Dim bINI_ApplicationDriveIsReadOnly As Boolean = False

    ' INI-related parameters needed for all applications

    Const sINI_Dot As String = "."


    ' These INI values specify the location of key program directories and files

    Dim spvDigitSpanProgramVersion As String
    Dim spvClientDataPath As String = ""
    Dim spvCumulativeResultsFile As String = ""
    ''' <summary>
    ''' Option switches are held as text, compared as words such as "No" rather than as Booleans.
    ''' </summary>
    Dim spvOverrideApplicationDriveAdjustment As String = "No"
    Dim spvSavedReportsPath As String = ""
    Dim spvWriteToCumulativeResultsFile As String = "No"
    Dim spvBatchProcessingPath As String = ""
    Dim spvEnableBatchProcessingOption As String = "No"
    ''' <summary>
    ''' Inclusive bound gives six entries, indices 0 to 5.
    ''' </summary>
    Dim spvUsernamesAndPasswords(5) As String
    Dim spvWaveSoundsPath As String = ""
    ''' <summary>
    ''' Inclusive bound gives ten entries, indices 0 to 9.
    ''' </summary>
    Dim spvWaveInstructionsFiles(9) As String
    Dim spvAlsoSpeakInstructions As String = ""

    ' System Message markers


    ' Needed Variables
    ' ----------------

    Dim bpvA00ExitOk As Boolean = True
    Dim bpvC00DemographicsComplete As Boolean = False
    Dim bpvD00DigitSpanTestComplete As Boolean = False
    Dim bpvD00DigitSpanTestInProgress As Boolean = False
    Dim bpvE00OptionsTabAvailable As Boolean = False

    ''' <summary>
    ''' Starts at the first tab, index 0.
    ''' </summary>
    Dim ipvTabCtlDigitSpanTestPreviousIndex As Integer = 0

    ''' <summary>
    ''' Login fields start as the text None rather than empty.
    ''' </summary>
    Dim spvCurrentUsername As String = "None"
    Dim spvCurrentPassword As String = "None"

    ''' <summary>
    ''' Public wait flags are state shared outside this form, so their values must be kept
    ''' consistent with the test's progress.
    ''' </summary>
    Public bpbWaitingForNextButtonClick As Boolean = False
    Public bpbWaitingForNumberSelection As Boolean = False
    Public bpbWaitingForTimer As Boolean = False

    Public spbAnswerThisTrial As String = ""
    Public ipbNTests As Integer = 0
    Public ipbNItems As Integer = 0
    Public ipbNTrials As Integer = 0
    ''' <summary>
    ''' Inclusive bounds give 6 x 21 x 6 result cells, indices 0 to 5, 0 to 20 and 0 to 5.
    ''' </summary>
    Dim spvResults(5, 20, 5) As String
    Dim spvDBF_ResultsLoc As String

    ''' <summary>
    ''' Defaults: numbers shown on screen, not spoken, and no asterisks in place of digits.
    ''' </summary>
    Dim bpvShowAsterisks As Boolean = False
    Dim bpvSayNumbersOutLoud As Boolean = False
    Dim bpvShowNumbersOnScreens As Boolean = True

End Class
