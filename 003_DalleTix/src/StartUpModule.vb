Imports System.IO
Imports RTBExVB

''' <summary>
''' Program-wide state of DalleTix: the window tables, the settings file, the message box, the file
''' dialogs and the one-line program writer (MakeLoad_Cmd) that every editor insert goes through.
''' </summary>
Public Module StartUpModule

#Region "Enums and constants"
    'File dialog direction (drGet_File)
    Public Enum FILEIO
        UPLOAD = 1      'save
        DOWNLOAD = 2    'open
        SAVEAS = 3      'save
    End Enum

    'What a file dialog is for (drGet_File)
    Public Enum FIPRPS
        CAPTURE = 1
        PREFERENCES = 3
        FIRMWARE = 4
        DOCUMENTS = 5
        FILE = 6
        ANSIWINDOW = 7
    End Enum

    'The 1/2 window-type codes under their three names
    Public Enum WinType
        Document = 1
        COMM = 2
    End Enum
    Public Enum enuWindowGet
        Doc = 1
        Term = 2
    End Enum
    Public Enum enuWindowType
        TWDoc = 1
        TWTerm = 2
    End Enum
    Public Const EDITOR As Integer = 1

    'Program file types by extension, as device codes (1 LMDxM .. 8 LYNX); Program selects all
    Public Enum LoadWhatEnum
        Program = 0
        VELLENO = 1     '.ixt
        Legacy = 5      '.axt
        SEML = 6        '.mxt
        SU = 8          '.lxt
    End Enum
    Public Enum DeviceType
        INKJET = LoadWhatEnum.VELLENO
        ASCII = LoadWhatEnum.Legacy
        MATRIX = LoadWhatEnum.SEML
        LINE = LoadWhatEnum.SU
    End Enum
    Public Enum eFIRMWARE_TYPE
        UNDEFINED = 0
    End Enum
    Public Enum DEVs
        Madl = 1
        Arc = 2
        Ladl = 4
        SMD = 5
        ASMD = 6
    End Enum
    Public Const LMDXM_58 As Integer = 1
    Public Const LMDAM_58 As Integer = 2
    Public Const MAI_58 As Integer = 5
    Public Const MDI_58 As Integer = 6
    Public Const LO As Integer = 0
    Public Const HI As Integer = 1
    Public Const VAR As Integer = 1
    Public Const OP As Integer = 2
    Public Const NUM As Integer = 4
    Public Enum BPSTATE
        BP_NONE = 0
        BP_ACTIVE = 1
        BP_INACTIVE = 2
    End Enum
#End Region

#Region "Types"
    Public Structure ACTIVEWIN
        Public Name As String
        Public Pointer As Integer   'index into Doc_Win/NE or ANSI_Win/NT
        Public Type As Integer      '1 editor, 2 terminal
        Public WinPtr As Integer    'index into Windows
    End Structure

    Public Structure ASSISTANT
        Public DrvTyp As Integer
        Public LMDTyp As Integer
        Public WinTyp As Integer
    End Structure

    Public Structure FONT_SPEC
        Public Font As String
        Public Size As Single
    End Structure

    'Editor view settings
    Public Structure EDITOR_WINDOW
        Public AIndnt As Boolean
        Public TabEn As Boolean
        Public Font As FONT_SPEC
        Public FColor As Color      'text
        Public BColor As Color      'background
        Public RColor As Color      'reserved words
        Public CColor As Color      'comments
    End Structure

    Public Structure WATCH
        Public Name As String
        Public Value As String
        Public EditWin As Integer
    End Structure

    'One window's place and program
    Public Structure VELLENO_WINDOW
        Public Name As String
        Public Device As Integer
        Public LMD_Device As Integer
        Public Top As Integer
        Public Left As Integer
        Public Width As Integer
        Public Height As Integer
        Public State As Integer     'FormWindowState; -1 = closed by the user
        Public Changed As Boolean
        Public NewDoc As Boolean
        Public WinPtr As Integer
        Public WatchCt As Integer
        Public WatchList() As WATCH
    End Structure

    Public Structure FUNC_KEY
        Public Caption As String
        Public Data As String
    End Structure

    'One terminal: a class, so a copy edits the table entry (frmFuncKeys)
    Public Class VELLENO_ANSI_WINDOW
        Public Window As VELLENO_WINDOW
        Public Device As Integer = 1
        Public Port As Integer = 1
        Public Settings As String = "9600,N,8,1"
        Public TCPIPEnabled As Boolean
        Public IPAddress As String = "127.0.0.1"
        Public NICIPAddress As String = "127.0.0.1"
        Public Connected As Boolean
        Public FuncGrp As Integer = 1
        Public FuncGrpCt As Integer = 1
        Public FButtons As Integer = 10
        Public FuncGrpName() As String = {""}
        Public FuncKey(9) As FUNC_KEY
    End Class

    Public Structure USER_VAR
        Public UV_Name As String
        Public UV_Value As String
        Public UV_Comment As String
        Public Sub New(ByVal strName As String, Optional ByVal strValue As String = "", Optional ByVal strComment As String = "")
            UV_Name = strName : UV_Value = strValue : UV_Comment = strComment
        End Sub
    End Structure

    Public Structure FNDLBL
        Public Table As Integer
        Public TblLoc As Integer
    End Structure

    Public Class IO_PORT
        Public IO_Type As Integer
        Public IO_Active As Integer
        Public IO_SrcSnk As Integer
        Public IO_Comment As String = ""
    End Class

    Public Class IO_SETUP
        Public Type As Integer
        Public Active As Integer
        Public SrcSnk As Integer
    End Class

    Public Structure ErrCode
        Public Code As String
        Public Name As String
        Public Description As String
    End Structure

    Public Structure ERROR_LOG
        Public Er As Integer
        Public ErrCode As String
        Public ErrLine As Integer
        Public ErrMsg As String
    End Structure

    Public Structure MCode_VAR
        Public CODE As String
        Public IVF As String
        Public RDWR As String
        Public VAL As String
        Public VAL2 As String
        Public VAL3 As String
    End Structure

    Public Class BRKPT
        Public State As BPSTATE
    End Class

    Public Structure FIELD
        Public Field As String
        Public Type As Integer
        Public Len As Integer
    End Structure

    Public Structure RESULT
        Public Fault As Boolean
        Public Field As FIELD
        Public NewPtr As Integer
    End Structure

    Public Structure GETVAL
        Public Fault As Integer
        Public NewPtr As Integer
        Public Value As String
        Public RightSide As Boolean
    End Structure

    Public Structure TABLE
        Public MP As Integer
        Public TP As Integer
        Public TS As Single
    End Structure

    Public Structure PR_FORMAT
        Public Width As Integer
        Public Dec As Integer
        Public Sci As Integer
        Public Jstfy As Integer
    End Structure

    Public Structure MOTIONDATA
        Public VC As Boolean
        Public MV As Boolean
        Public MP As Boolean
        Public POS As Double
        Public VEL As Double
        Public ER As Integer
    End Structure

    'Motion analyzer entry limits, counts mode defaults
    Public Class MA_DATA_SETTINGS
        Public ADInc As Double = 1, ADDec As Integer = 0, ADMax As Double = 1100000000.0, ADMin As Double = 65
        Public VMInc As Double = 1, VMDec As Integer = 0, VMMax As Double = 2560000, VMMin As Double = 1
        Public VIInc As Double = 1, VIDec As Integer = 0, VIMax As Double = 2560000, VIMin As Double = 0
        Public VSInc As Double = 1, VSDec As Integer = 0, VSMax As Double = 2560000, VSMin As Double = 0
        Public PInc As Double = 1, PDec As Integer = 0, PMax As Double = 2147483647, PMin As Double = 0
    End Class

    Public Class MTN_ANALYZER
        Public VM, VS, VI, A, D, S, SA As Double
        Public SCurve, ENCEN, COLOR, SEPS As Boolean
        Public AT, DT, AJ, DJ, MS, UNITS, GRAPH, ENCLINES, DRVTYP As Integer
    End Class
#End Region

#Region "Windows and documents"
    Public Windows(0) As ACTIVEWIN
    Public WindowCt As Integer
    Public ActiveWindow As ACTIVEWIN
    Public PreviousActiveWindow As ACTIVEWIN
    Public Doc_Win(0) As VELLENO_WINDOW
    Public ANSI_Win(0) As VELLENO_ANSI_WINDOW
    Public NE(0) As frmEdit
    Public NT(0) As frmTerm
    Public CTLe(0) As userctlEditor
    Public iActiveDoc, iActiveCom, iDoc_Ct, iComm_Ct, iDoc_Num, iSimActDoc As Integer
    Public iActvCom, iActvDoc As Integer
    Public strFrom As String = "", strTo As String = "", strSrcDestFile As String = ""
    Public bUpLd As Boolean
    Public AssistantTypes As ASSISTANT
    Public bPgmming(0), bGlobal(0) As Boolean
    Public EditorView As EDITOR_WINDOW = New EDITOR_WINDOW With {.AIndnt = True, .TabEn = True, _
        .Font = New FONT_SPEC With {.Font = "Courier New", .Size = 10}, .FColor = Color.Black, .BColor = Color.White, _
        .RColor = Color.Blue, .CColor = Color.Green}
    Public RsvdWords(8) As List(Of String)    'reserved-word lists 1..8 (bSet_EditorSettings)
#End Region

#Region "Flags, paths and settings"
    Public bLoaded, bDisposing, bNewWin, bFileLoading, bFactory, bStandAlone As Boolean
    Public bShow_SU_Warning, bSU_Warning, bHideToolBar, bHideGreenPnl, bHideStatusBar As Boolean
    Public bGeneralChanged, bCapture_OK, bPrintRVPic, bPrintRVTxt, bPWM_BadComm As Boolean
    Public bSCurves, bTweaks, bBottler, bStackViewer, bLdUnld_BPs As Boolean
    Public strNewFileName As String = "", strUser_Dir As String = "", strLastDirectory As String = ""
    Public strApp_Dir As String = "", strShow_SU_Warning_SU As String = "SU"
    Public strCOMM_FileName As String = "", strCAPT_FileName As String = "", strINI_FileName As String = ""
    Public strPref_FileName As String = "", strUpgd_File As String = "", strResponse As String = ""
    Public strFile_History() As String = {""}
    Public iFile_History_Ct As Integer
    Public iRemDirectory As Integer
    Public iVALNOTRATerm_Full_Name As Integer
    Public iVALNOTRATerm_Rem_FileHistory As Integer = 1
    Public iVALNOTRATerm_Max_FileHistory As Integer = 8
    Public iVALNOTRATerm_WindowState As Integer
    Public lVALNOTRATerm_Left As Integer = -1, lVALNOTRATerm_Top As Integer = -1
    Public lVALNOTRATerm_Width As Integer = 900, lVALNOTRATerm_Height As Integer = 700
    Public iEL_Top, iEL_Left, iEL_Height, iEL_Width As Integer
#End Region

#Region "Message box, find, watch"
    Public strMessage As String = "", strTitle As String = "", strCkbMsg As String = ""
    Public iMsgBoxStyle As Integer
    Public bCheckBox As Boolean
    Public strFind(), strReplace() As String
    Public iFindCt, iReplaceCt As Integer
    Public strNewFind As String = "", strNewReplace As String = ""
    Public bReplace As Boolean
    Public iAddWatch As Integer
    Public strNewWatch As String = ""
    Public wWatchEdit As WATCH
#End Region

#Region "Assistant, simulator and analyzer state"
    Public DummyUV(0) As USER_VAR
    Public GlobalIO1 As New IO_PORT, GlobalIO2 As New IO_PORT, GlobalIO3 As New IO_PORT, GlobalIO4 As New IO_PORT
    Public GlobalI5 As New IO_PORT, GlobalIO7 As New IO_PORT, GlobalIO8 As New IO_PORT, GlobalIO9 As New IO_PORT
    Public GlobalIO10 As New IO_PORT, GlobalIO11 As New IO_PORT, GlobalIO12 As New IO_PORT, GlobalIO13 As New IO_PORT
    Public MECs() As ErrCode = ErrTable(14), AECs() As ErrCode = ErrTable(14), IECs() As ErrCode = ErrTable(14), IAECs() As ErrCode = ErrTable(14)
    Public LMECs() As ErrCode = ErrTable(14), PECs() As ErrCode = ErrTable(3), MMECs() As ErrCode = ErrTable(14), LECs() As ErrCode = ErrTable(14)
    Public MRWVars(), ARWVars(), LARWVars(), IRWVars() As String
    Private DrvWords()() As String             'drive words per drive type (strDrvWords)
    Public GlobalVFs(0) As MCode_VAR           'the drive's variables for a terminal's assistant (InitSettings)
    Public TBL() As TABLE
    Public PRTFMT As PR_FORMAT
    Public lCurPos, lCurVel As Double
    Public fCurTime As Single
    Public iDIR, iNewDir As Integer
    Public lVAxis(), lPAxis() As Long
    Public fTAxis() As Single
    Public MotTmrCtr, MotTmrMaxCt, iADPtr As Integer
    Public iATable(256), iDTable(256) As Double
    Public dAFactor As Double = 1, dDFactor As Double = 1
    Public fEE_Ratio As Single = 1
    Public bReport, bFoundPos, bWaiting As Boolean
    Public iHome_Type, iHoming_Status, iHoming_Dir, iHome_Edge As Integer
    Public lHome_Vel As Double
    Public INPS(6), OTPS(3), IOS(12) As IO_SETUP
    Public INPT(32), OTPT(32), IOT(32), INPL(12), INPE(12) As Integer
    Public bInputPending As Boolean
    Public strInputVar As String = "", strInputResponse As String = ""
    Public MA_LEFT, MA_TOP As Integer
    Public MA_VM As Double = 768000, MA_VS As Double = 0, MA_VI As Double = 1000, MA_A As Double = 1000000, MA_D As Double = 1000000
    Public MA_S As Double = 51200, MA_SA As Double = 1.8, MA_STPS_REV As Double = 51200, MA_MTRENC As Double = 12.8
    Public MA_SC, MA_ENCEN, MA_COLOR, MA_SEPS As Boolean
    Public MA_AT As Integer = 1, MA_DT As Integer = 1, MA_AJ, MA_DJ As Integer
    Public MA_MS As Integer = 19, MA_ENCLINES As Integer = 1000, MA_LMMENCLINES As Integer = 1000
    Public MA_UNITS, MA_GRAPH As Integer
    Public MA_DRVTYP As Integer = 1
    Public MA_SS_Ct, MA_SS_Ptr As Integer
    Public MA_StoredSettings(0) As MTN_ANALYZER
    Public MA_ATweak() As Decimal = {0D, 0D, 0.0167D, 0.0182D, 0D}
    Public MA_DTweak() As Decimal = {0D, 0D, 0.0167D, 0.0182D, 0D}
    Public MSELs() As Integer = {1, 2, 4, 5, 8, 10, 16, 25, 32, 50, 64, 100, 108, 125, 127, 128, 180, 200, 250, 256}

    'The analyzer's settings and stored sets, kept in the settings file's section MotionAnalyzer
    Private ReadOnly strMAKeys() As String = {"MA_LEFT", "MA_TOP", "MA_VM", "MA_VS", "MA_VI", "MA_A", "MA_D", "MA_S", "MA_SA", "MA_STPS_REV", "MA_MTRENC", _
        "MA_SC", "MA_ENCEN", "MA_COLOR", "MA_SEPS", "MA_AT", "MA_DT", "MA_AJ", "MA_DJ", "MA_MS", "MA_ENCLINES", "MA_LMMENCLINES", "MA_UNITS", "MA_GRAPH", _
        "MA_DRVTYP", "MA_SS_Ct", "MA_SS_Ptr", "bSCurves", "bTweaks"}
    Private ReadOnly IC As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

    Private Sub Read_MA_Settings()
        For Each strKey As String In strMAKeys
            Dim fi As Reflection.FieldInfo = GetType(StartUpModule).GetField(strKey)
            fi.SetValue(Nothing, Convert.ChangeType(GetIniString("MotionAnalyzer", strKey, Convert.ToString(fi.GetValue(Nothing), IC)), fi.FieldType, IC))
        Next
        ReDim MA_StoredSettings(MA_SS_Ct)
        For i As Integer = 1 To MA_SS_Ct
            Dim strV() As String = GetIniString("MotionAnalyzer", "Set" & i, "").Split(","c)
            Dim fis() As Reflection.FieldInfo = GetType(MTN_ANALYZER).GetFields()
            MA_StoredSettings(i) = New MTN_ANALYZER
            For k As Integer = 0 To fis.Length - 1
                fis(k).SetValue(MA_StoredSettings(i), Convert.ChangeType(strV(k), fis(k).FieldType, IC))
            Next
        Next
    End Sub

    Private Sub Write_MA_Settings(ByVal S As Dictionary(Of String, String))
        For Each strKey As String In strMAKeys
            S(strKey) = Convert.ToString(GetType(StartUpModule).GetField(strKey).GetValue(Nothing), IC)
        Next
        For i As Integer = 1 To MA_SS_Ct
            S("Set" & i) = String.Join(",", GetType(MTN_ANALYZER).GetFields().Select(Function(fi) Convert.ToString(fi.GetValue(MA_StoredSettings(i)), IC)))
        Next
    End Sub
#End Region

#Region "Error codes of the drives' programs (frmErrorLists, the simulator)"
    'The first iCt error codes, from 1 (slot 0 is "no error"): every program drive knows the 14, the
    'LMDxP answers the first three only
    Private Function ErrTable(ByVal iCt As Integer) As ErrCode()
        Dim strCodes() As String = {"0,,No error", "1,BAD_UVAR,Unknown command, label or user variable", "2,BAD_DATA,Bad or out-of-range value", _
            "3,VAR_RDONLY,Variable or flag is read-only", "4,STACK_FULL,Program stack full (too many calls)", "5,ILLEGAL_ADDR,Illegal program address", _
            "6,NOT_IO_TYP,Illegal type for this I/O point", "7,PREV_DFND,I/O type already given to another point", _
            "8,ILLEGAL_MTR_ENC,Motor/encoder ratio (MS * 200 / (EL * 4)) below 2", "9,VM_VI_VEL,Velocity out of range", _
            "10,NO_HOME_SW,Home switch not defined", "11,HOME_LIMIT,Home not found between the limits", "12,MTN_STOPPED,Motion stopped by the stop input", _
            "13,LIMIT_M_STP,Minus limit switch active", "14,LIMIT_P_STP,Plus limit switch active"}
        Return strCodes.Take(iCt + 1).Select(Function(strC) strC.Split({","c}, 3)).Select(Function(strF) New ErrCode With {.Code = strF(0), .Name = strF(1), .Description = strF(2)}).ToArray
    End Function
#End Region

#Region "Start and settings file"
    'Reads the command line: /standalone (VALNOTRA Terminal, no Utilities menu), /factory (factory
    'tools) and the path of a settings file (*.ltm INI or *.ltmx XML; default DalleTix.ltmx beside
    'the program)
    Public Sub GetCommandLineSettings()
        strApp_Dir = My.Application.Info.DirectoryPath
        strUser_Dir = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If strUser_Dir.Length = 0 Then strUser_Dir = strApp_Dir
        strINI_FileName = Path.Combine(strApp_Dir, "DalleTix.ltmx")
        For Each strArg As String In Environment.GetCommandLineArgs().Skip(1)
            Select Case strArg.ToLower
                Case "/standalone", "-standalone" : bStandAlone = True
                Case "/factory", "-factory" : bFactory = True
                Case Else
                    If strArg.ToLower.EndsWith(".ltm") Or strArg.ToLower.EndsWith(".ltmx") Then strINI_FileName = Path.GetFullPath(strArg)
            End Select
        Next
    End Sub

    Private Function ReadWin(ByVal strSec As String, ByVal iW As Integer, ByVal iH As Integer) As VELLENO_WINDOW
        Dim W As New VELLENO_WINDOW
        W.Name = GetIniString(strSec, "Name", "")
        W.Device = GetIniInt(strSec, "Device", 1)
        W.LMD_Device = GetIniInt(strSec, "LMD_Device", 1)
        W.Top = GetIniInt(strSec, "Top", 0)
        W.Left = GetIniInt(strSec, "Left", 0)
        W.Width = GetIniInt(strSec, "Width", iW)
        W.Height = GetIniInt(strSec, "Height", iH)
        W.State = GetIniInt(strSec, "State", 0)
        ReDim W.WatchList(0)
        Return W
    End Function

    Private Sub WriteWin(ByVal S As Dictionary(Of String, String), ByVal W As VELLENO_WINDOW)
        S("Name") = W.Name : S("Device") = W.Device : S("LMD_Device") = W.LMD_Device
        S("Top") = W.Top : S("Left") = W.Left : S("Width") = W.Width : S("Height") = W.Height : S("State") = W.State
    End Sub

    'Reads the settings file strINI_FileName: main window, preferences, file history, editor view
    'and the editor and terminal windows to reopen (slot 0 of each table is the template)
    Public Sub GetSetupInfo()
        strIniFileName = strINI_FileName
        strSecName = "Setup"
        lVALNOTRATerm_Left = GetIniInt(strSecName, "Left", -1)
        lVALNOTRATerm_Top = GetIniInt(strSecName, "Top", -1)
        lVALNOTRATerm_Width = GetIniInt(strSecName, "Width", 900)
        lVALNOTRATerm_Height = GetIniInt(strSecName, "Height", 700)
        iVALNOTRATerm_WindowState = GetIniInt(strSecName, "WindowState", 0)
        iVALNOTRATerm_Full_Name = GetIniInt(strSecName, "FullName", 0)
        iVALNOTRATerm_Rem_FileHistory = GetIniInt(strSecName, "RemFileHistory", 1)
        iVALNOTRATerm_Max_FileHistory = GetIniInt(strSecName, "MaxFileHistory", 8)
        iRemDirectory = GetIniInt(strSecName, "RemDirectory", 1)
        strLastDirectory = GetIniString(strSecName, "LastDirectory", "")
        bShow_SU_Warning = GetIniInt(strSecName, "ShowSUWarning", 0) <> 0
        strShow_SU_Warning_SU = GetIniString(strSecName, "SUWarningLabel", "SU")
        bHideToolBar = GetIniInt(strSecName, "HideToolBar", 0) <> 0
        bHideGreenPnl = GetIniInt(strSecName, "HideGreenPnl", 0) <> 0
        bHideStatusBar = GetIniInt(strSecName, "HideStatusBar", 0) <> 0
        PreviousActiveWindow = New ACTIVEWIN With {.Type = GetIniInt(strSecName, "ActiveType", 0), .Pointer = GetIniInt(strSecName, "ActivePointer", 0)}
        iEL_Top = GetIniInt(strSecName, "EL_Top", 0) : iEL_Left = GetIniInt(strSecName, "EL_Left", 0)
        iEL_Height = GetIniInt(strSecName, "EL_Height", 0) : iEL_Width = GetIniInt(strSecName, "EL_Width", 0)

        With EditorView
            .Font.Font = GetIniString("Editor", "Font", .Font.Font)
            .Font.Size = Val(GetIniString("Editor", "FontSize", .Font.Size.ToString))
            .AIndnt = GetIniInt("Editor", "AIndnt", -1) <> 0
            .TabEn = GetIniInt("Editor", "TabEn", -1) <> 0
            .FColor = Color.FromArgb(GetIniInt("Editor", "FColor", .FColor.ToArgb))
            .BColor = Color.FromArgb(GetIniInt("Editor", "BColor", .BColor.ToArgb))
            .RColor = Color.FromArgb(GetIniInt("Editor", "RColor", .RColor.ToArgb))
            .CColor = Color.FromArgb(GetIniInt("Editor", "CColor", .CColor.ToArgb))
        End With

        iFile_History_Ct = GetIniInt("FileHistory", "Ct", 0)
        ReDim strFile_History(iFile_History_Ct)
        strFile_History(0) = ""
        For i As Integer = 1 To iFile_History_Ct
            strFile_History(i) = GetIniString("FileHistory", "F" & i, "")
        Next

        'Editor windows; those closed by the user (State -1) are not reopened
        ReDim Doc_Win(0)
        Doc_Win(0) = ReadWin("Doc_0", 600, 400)
        iDoc_Ct = 0
        For i As Integer = 1 To GetIniInt(strSecName, "DocCt", 0)
            Dim W As VELLENO_WINDOW = ReadWin("Doc_" & i, 600, 400)
            If W.State <> -1 And W.Name.Length > 0 Then
                iDoc_Ct += 1
                ReDim Preserve Doc_Win(iDoc_Ct)
                Doc_Win(iDoc_Ct) = W
            End If
        Next

        'Terminal windows with their port and function keys
        iComm_Ct = GetIniInt(strSecName, "CommCt", 0)
        ReDim ANSI_Win(iComm_Ct)
        For i As Integer = 0 To iComm_Ct
            strSecName = "Comm_" & i
            ANSI_Win(i) = New VELLENO_ANSI_WINDOW
            With ANSI_Win(i)
                .Window = ReadWin(strSecName, 600, 300)
                If .Window.Name.Length = 0 And i > 0 Then .Window.Name = "Terminal" & i
                .Device = GetIniInt(strSecName, "Device", 1)
                .Port = GetIniInt(strSecName, "Port", 1)
                .Settings = GetIniString(strSecName, "Settings", .Settings)
                .TCPIPEnabled = GetIniInt(strSecName, "TCPIPEnabled", 0) <> 0
                .IPAddress = GetIniString(strSecName, "IPAddress", .IPAddress)
                .NICIPAddress = GetIniString(strSecName, "NICIPAddress", .NICIPAddress)
                .FuncGrpCt = Math.Max(1, GetIniInt(strSecName, "FGroupCt", 1))
                .FuncGrp = Math.Min(.FuncGrpCt, Math.Max(1, GetIniInt(strSecName, "FGroup", 1)))
                .FButtons = 10
                ReDim .FuncGrpName(.FuncGrpCt), .FuncKey(.FuncGrpCt * 10)
                For k As Integer = 0 To .FuncGrpCt - 1
                    .FuncGrpName(k) = GetIniString(strSecName, "FGrpName" & k, "")
                Next
                For k As Integer = 0 To .FuncGrpCt * 10 - 1
                    Dim strF As String = GetIniString(strSecName, "F" & (k + 1), "").Replace(Chr(149), vbTab)
                    Dim iSep As Integer = strF.IndexOf(vbTab)
                    .FuncKey(k).Caption = If(iSep < 0, "", strF.Substring(0, Math.Max(iSep, 0)))
                    .FuncKey(k).Data = If(iSep < 0, "", strF.Substring(iSep + 1))
                Next
            End With
        Next
        Read_MA_Settings()
    End Sub

    'Writes the settings file strINI_FileName (.ltm INI or .ltmx XML) from the running program
    Public Sub WriteSetupInfo()
        Dim D As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        Dim Sec = Function(strName As String)
                      D(strName) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                      Return D(strName)
                  End Function
        Sec("VALNOTRA Terminal VERSION")("Ver") = My.Application.Info.Version.ToString
        Dim S As Dictionary(Of String, String) = Sec("Setup")
        S("CommCt") = iComm_Ct : S("DocCt") = iDoc_Ct
        S("Left") = lVALNOTRATerm_Left : S("Top") = lVALNOTRATerm_Top
        S("Width") = lVALNOTRATerm_Width : S("Height") = lVALNOTRATerm_Height
        S("WindowState") = CInt(frmDalleTix.WindowState)
        S("FullName") = iVALNOTRATerm_Full_Name : S("RemFileHistory") = iVALNOTRATerm_Rem_FileHistory
        S("MaxFileHistory") = iVALNOTRATerm_Max_FileHistory : S("RemDirectory") = iRemDirectory
        S("LastDirectory") = strLastDirectory : S("ShowSUWarning") = CInt(bShow_SU_Warning)
        S("SUWarningLabel") = strShow_SU_Warning_SU : S("HideToolBar") = CInt(bHideToolBar)
        S("HideGreenPnl") = CInt(bHideGreenPnl) : S("HideStatusBar") = CInt(bHideStatusBar)
        S("ActiveType") = ActiveWindow.Type : S("ActivePointer") = ActiveWindow.Pointer
        S("EL_Top") = iEL_Top : S("EL_Left") = iEL_Left : S("EL_Height") = iEL_Height : S("EL_Width") = iEL_Width

        S = Sec("Editor")
        S("Font") = EditorView.Font.Font : S("FontSize") = EditorView.Font.Size
        S("AIndnt") = CInt(EditorView.AIndnt) : S("TabEn") = CInt(EditorView.TabEn)
        S("FColor") = EditorView.FColor.ToArgb : S("BColor") = EditorView.BColor.ToArgb
        S("RColor") = EditorView.RColor.ToArgb : S("CColor") = EditorView.CColor.ToArgb

        S = Sec("FileHistory")
        S("Ct") = iFile_History_Ct
        For i As Integer = 1 To iFile_History_Ct
            S("F" & i) = strFile_History(i)
        Next

        For i As Integer = 0 To iDoc_Ct
            WriteWin(Sec("Doc_" & i), Doc_Win(i))
        Next
        For i As Integer = 0 To iComm_Ct
            S = Sec("Comm_" & i)
            With ANSI_Win(i)
                WriteWin(S, .Window)
                S("Device") = .Device : S("Port") = .Port : S("Settings") = .Settings
                S("TCPIPEnabled") = CInt(.TCPIPEnabled) : S("IPAddress") = .IPAddress : S("NICIPAddress") = .NICIPAddress
                S("FGroupCt") = .FuncGrpCt : S("FGroup") = .FuncGrp : S("FKeyEn") = -1 : S("FButtons") = .FButtons
                For k As Integer = 0 To .FuncGrpCt - 1
                    S("FGrpName" & k) = .FuncGrpName(k)
                Next
                For k As Integer = 0 To .FuncGrpCt * 10 - 1
                    S("F" & (k + 1)) = .FuncKey(k).Caption & vbTab & .FuncKey(k).Data
                Next
            End With
        Next
        Write_MA_Settings(Sec("MotionAnalyzer"))
        WriteSettingsFile(strINI_FileName, D)
    End Sub
#End Region

#Region "Message box and file dialogs"
    'Shows frmMDMsgBox and returns the button clicked (Yes when its check box is ticked on OK)
    Public Function MDMsgBox(ByVal strMsg As String, ByVal Style As MsgBoxStyle, ByVal strTtl As String, _
                             ByVal bCkBox As Boolean, ByVal strCkb As String) As MsgBoxResult
        strMessage = strMsg : iMsgBoxStyle = Style : strTitle = strTtl
        bCheckBox = bCkBox : strCkbMsg = strCkb
        Dim Owner As Form = Nothing
        For Each F As Form In Application.OpenForms
            If TypeOf F Is frmDalleTix Then Owner = F
        Next
        Using MB As New frmMDMsgBox
            Return CType(MB.ShowDialog(Owner), MsgBoxResult)
        End Using
    End Function

    'Sets the filter of a program file dialog: one program type, or all (LoadWhatEnum.Program)
    Public Sub SetupDialog(ByVal dlg As FileDialog, ByVal What As LoadWhatEnum, ByVal strFile As String)
        Dim strExt As String = "*.mxt;*.axt;*.ixt;*.lxt"
        Select Case What
            Case LoadWhatEnum.SEML : strExt = "*.mxt"
            Case LoadWhatEnum.Legacy : strExt = "*.axt"
            Case LoadWhatEnum.VELLENO : strExt = "*.ixt"
            Case LoadWhatEnum.SU : strExt = "*.lxt"
        End Select
        dlg.Filter = "Programs (" & strExt & ")|" & strExt & "|All files (*.*)|*.*"
        dlg.Title = "Program"
        dlg.FileName = strFile
    End Sub

    'Open (FILEIO.DOWNLOAD) or save dialog for a purpose (FIPRPS); Yes when a file was chosen. The
    'name goes to strFile and to the purpose's own variable. A firmware file that does not suit
    'the active terminal's drive gives No.
    Public Function drGet_File(ByVal iIO As Integer, ByVal iPurpose As Integer, ByRef strFile As String) As DialogResult
        Dim dlg As FileDialog
        If iIO = FILEIO.DOWNLOAD Then dlg = New OpenFileDialog Else dlg = New SaveFileDialog
        Using dlg
            Select Case iPurpose
                Case FIPRPS.DOCUMENTS : SetupDialog(dlg, LoadWhatEnum.Program, "")
                Case FIPRPS.PREFERENCES : dlg.Filter = "Settings (*.ltmx;*.ltm)|*.ltmx;*.ltm"
                Case FIPRPS.FIRMWARE
                    Dim strExt As String = "*.VALNOTRA;*.VELLENO" & If(bFactory, ";*.MOT;*.HEX", "")
                    dlg.Filter = "Firmware (" & strExt & ")|" & strExt
                Case Else : dlg.Filter = "Text (*.txt)|*.txt|All files (*.*)|*.*"
            End Select
            dlg.InitialDirectory = strUser_Dir
            If strFile.Length > 0 Then
                If Path.GetDirectoryName(strFile).Length > 0 Then dlg.InitialDirectory = Path.GetDirectoryName(strFile)
                dlg.FileName = Path.GetFileName(strFile)
            End If
            If dlg.ShowDialog() <> DialogResult.OK Then Return DialogResult.Cancel
            strFile = dlg.FileName
        End Using
        Select Case iPurpose
            Case FIPRPS.CAPTURE : strCAPT_FileName = strFile
            Case FIPRPS.PREFERENCES : strPref_FileName = strFile
            Case FIPRPS.FILE : strSrcDestFile = strFile
            Case FIPRPS.ANSIWINDOW : strCOMM_FileName = strFile
            Case FIPRPS.FIRMWARE
                strUpgd_File = strFile
                Dim strDrv() As String = {"", "LMDxM", "LMDAM", "LMDxP", "", "ASI", "MDI"}
                Dim iDev As Integer = ANSI_Win(iActiveCom).Device
                If iDev < strDrv.Length AndAlso Not Path.GetFileName(strFile).StartsWith(strDrv(iDev), StringComparison.OrdinalIgnoreCase) Then Return DialogResult.No
        End Select
        Return DialogResult.Yes
    End Function

    'Copies a file about to be overwritten into the Backup folder beside it
    Public Sub Backup_File(ByVal strFile As String)
        Dim strDir As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(strFile)), "Backup")
        Directory.CreateDirectory(strDir)
        File.Copy(strFile, Path.Combine(strDir, Path.GetFileName(strFile)), True)
    End Sub

    'Asks whether to save the changed program of document iDoc, and saves it on Yes
    Public Sub QuerySaveEdit(ByVal iDoc As Integer, ByVal strName As String)
        If Not Doc_Win(iDoc).Changed Then Exit Sub
        If MDMsgBox("Save Changes to " & strName & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save Changes", False, "") = MsgBoxResult.Yes Then
            Dim awSaved As ACTIVEWIN = ActiveWindow
            iActiveDoc = iDoc
            ActiveWindow.Type = WinType.Document
            ActiveWindow.Pointer = iDoc
            frmDalleTix.SaveFile()
            ActiveWindow = awSaved
        End If
        Doc_Win(iDoc).Changed = False
    End Sub
#End Region

#Region "Window tables"
    'Removes a closed editor (iType 1) or terminal (2) window from the tables and renumbers the rest
    Public Sub Close_Window(ByVal iType As Integer, ByVal idx As Integer)
        Dim iWin As Integer = 0
        For i As Integer = 1 To WindowCt
            If Windows(i).Type = iType And Windows(i).Pointer = idx Then iWin = i
        Next
        If iWin = 0 Then Exit Sub
        For i As Integer = iWin To WindowCt - 1
            Windows(i) = Windows(i + 1)
        Next
        WindowCt -= 1
        ReDim Preserve Windows(WindowCt)
        For i As Integer = 1 To WindowCt
            If Windows(i).Type = iType And Windows(i).Pointer > idx Then Windows(i).Pointer -= 1
        Next
        If iType = WinType.Document Then
            For i As Integer = idx To iDoc_Ct - 1
                Doc_Win(i) = Doc_Win(i + 1) : NE(i) = NE(i + 1) : CTLe(i) = CTLe(i + 1)
                bPgmming(i) = bPgmming(i + 1) : bGlobal(i) = bGlobal(i + 1)
                NE(i).iDocCt = i
            Next
            iDoc_Ct -= 1
            ReDim Preserve Doc_Win(iDoc_Ct), NE(iDoc_Ct), CTLe(iDoc_Ct), bPgmming(iDoc_Ct), bGlobal(iDoc_Ct)
            If iActiveDoc > idx Or iActiveDoc > iDoc_Ct Then iActiveDoc -= 1
        Else
            For i As Integer = idx To iComm_Ct - 1
                ANSI_Win(i) = ANSI_Win(i + 1) : NT(i) = NT(i + 1)
            Next
            iComm_Ct -= 1
            ReDim Preserve ANSI_Win(iComm_Ct), NT(iComm_Ct)
            If iActiveCom > idx Or iActiveCom > iComm_Ct Then iActiveCom -= 1
        End If
        For i As Integer = 1 To WindowCt
            If Windows(i).Type = WinType.Document Then Doc_Win(Windows(i).Pointer).WinPtr = i Else ANSI_Win(Windows(i).Pointer).Window.WinPtr = i
        Next
        If ActiveWindow.Type = iType And ActiveWindow.Pointer = idx Then ActiveWindow = New ACTIVEWIN
        frmDalleTix.ClearWindowList()
        frmDalleTix.FillWindowList()
    End Sub

    'Copies editor view settings (a structure, so nothing stays shared)
    Public Sub Set_View(ByRef View As EDITOR_WINDOW, ByVal Src As EDITOR_WINDOW)
        View = Src
    End Sub

    'Copies every setting of terminal Src into Dst, arrays included
    Public Sub Set_Term(ByVal Dst As VELLENO_ANSI_WINDOW, ByVal Src As VELLENO_ANSI_WINDOW)
        For Each fi As Reflection.FieldInfo In GetType(VELLENO_ANSI_WINDOW).GetFields()
            Dim o As Object = fi.GetValue(Src)
            If TypeOf o Is Array Then o = CType(o, Array).Clone()
            fi.SetValue(Dst, o)
        Next
    End Sub

    Public Sub Fill_Ansi_with_Ansi0(ByVal Dst As VELLENO_ANSI_WINDOW)
        Set_Term(Dst, ANSI_Win(0))
    End Sub
#End Region

#Region "Editor: reserved words and program lines"
    Private ReadOnly strWordFiles() As String = {"", "RLD_Reserved", "RLD_ReadOnly", "RLD_HostReadOnly", "FirstWords", _
                                                 "LoadableWords", "Host_Reserved", "Host_WriteWords", "Host_VariableWords"}

    'Loads reserved-word list i (Words folder beside the program); True when its file is missing
    Public Function bSet_EditorSettings(ByVal i As Integer) As Boolean
        Dim strFile As String = Path.Combine(strApp_Dir, "Words", strWordFiles(i) & ".txt")
        RsvdWords(i) = New List(Of String)
        If Not File.Exists(strFile) Then Return True
        For Each strW As String In File.ReadAllLines(strFile)
            If strW.Trim.Length > 0 Then RsvdWords(i).Add(strW.Trim.ToUpper)
        Next
        Return False
    End Function

    Private Function bReservedWord(ByVal strWord As String) As Boolean
        For i As Integer = 1 To 8
            If RsvdWords(i) IsNot Nothing AndAlso RsvdWords(i).Contains(strWord.ToUpper) Then Return True
        Next
        Return False
    End Function

    'Emits an assistant dialog's lines through MakeLoad_Cmd: its label (LB) first when it has one, then
    'the lines, the comment with the first of them
    Public Sub MakeLoad_Lines(ByVal strLabel As String, ByVal strLines As IEnumerable(Of String), ByVal strComment As String)
        If strLabel.Length > 0 Then MakeLoad_Cmd("LB " & strLabel, "", True, False)
        For Each strCmd As String In strLines.ToList
            MakeLoad_Cmd(strCmd, strComment, True, False)
            strComment = ""
        Next
    End Sub

    'Emits one program line: into the active editor at the caret (indented, reserved words and the
    'comment coloured), keeping the program state the dialogs read back (Keep_Program_State), or to
    'the drive through the active terminal (without the comment), keeping the values it sets there
    Public Sub MakeLoad_Cmd(ByVal strCmd As String, ByVal strComment As String, ByVal bB3 As Boolean, ByVal bB4 As Boolean)
        If ActiveWindow.Type = WinType.COMM Then
            NT(iActiveCom).CTLt.imsComm.Output = strCmd & vbCr
            Set_Values(GlobalVFs, strCmd)
            Exit Sub
        End If
        Dim Ed As userctlEditor = CTLe(iActiveDoc)
        Dim strLine As String = strCmd
        If Ed.DOCView.AIndnt Then strLine = New String(If(Ed.DOCView.TabEn, vbTab, " "c), Ed.iIndentLevel * If(Ed.DOCView.TabEn, 1, 4)) & strCmd.TrimStart
        If strComment.Length > 0 Then strLine &= " '" & strComment
        Dim iQuote As Integer = strLine.IndexOf("'"c)
        Dim strCode As String = If(iQuote < 0, strLine, strLine.Substring(0, iQuote))
        With Ed.rtbEditor
            If .TextLength = 0 Then     'a program written from its start: its state starts afresh
                ReDim Ed.GlobalUV(0), Ed.LocalUV(0), Ed.ProgUV(0)
                Ed.iGlobalUV_Ct = 0 : Ed.iLocalUV_Ct = 0 : Ed.iProgUV_Ct = 0
                Ed.SetDeviceSettings(True)
                bPgmming(iActiveDoc) = False : bGlobal(iActiveDoc) = True
            End If
            Dim iLines As Integer = .GetLineFromCharIndex(.TextLength)
            .SelectionLength = 0
            If .SelectionStart > 0 AndAlso .Text(.SelectionStart - 1) <> vbLf Then .SelectedText = vbLf
            Dim iStart As Integer = .SelectionStart
            .SelectedText = strLine & vbLf
            'Labels below the new line move down with their lines (numbered from 1)
            Dim iLine As Integer = .GetLineFromCharIndex(iStart) + 1
            iLines = .GetLineFromCharIndex(.TextLength) - iLines
            For i As Integer = 1 To UBound(Ed.ProgUV)
                If Val(Ed.ProgUV(i).UV_Value) >= iLine Then Ed.ProgUV(i).UV_Value = Val(Ed.ProgUV(i).UV_Value) + iLines
            Next
            Keep_Program_State(Ed, strCode, If(iQuote < 0, "", strLine.Substring(iQuote + 1).Trim), iLine)
            'Colour the inserted line: reserved words, then the comment, by selecting each range
            For Each M As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(strCode, "\w+")
                .Select(iStart + M.Index, M.Length)
                .SelectionColor = If(bReservedWord(M.Value), Ed.DOCView.RColor, Ed.DOCView.FColor)
            Next
            If iQuote >= 0 Then
                .Select(iStart + iQuote, strLine.Length - iQuote)
                .SelectionColor = Ed.DOCView.CColor
            End If
            .Select(iStart + strLine.Length + 1, 0)
            .SelectionColor = Ed.DOCView.FColor
        End With
    End Sub

    'Keeps what program line iLine (its code and comment) sets, as the dialogs read it back: a label
    '(LB name: ProgUV, value the line number), a user variable (VA name [= value]: where that name is
    'already, else GlobalUV or LocalUV by bGlobal), a programming block (PG n, n > 0: bPgmming and
    'local variables; PG alone ends it) and numbers given to a variable (name = v[, v2[, v3]]).
    Private Sub Keep_Program_State(ByVal Ed As userctlEditor, ByVal strCode As String, ByVal strComment As String, ByVal iLine As Integer)
        Dim M As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strCode, "^\s*(\w+)\s*(\w*)\s*=?\s*(.*?)\s*$")
        If Not M.Success Then Exit Sub
        Dim strName As String = M.Groups(2).Value.ToUpper, strValue As String = M.Groups(3).Value
        Select Case M.Groups(1).Value.ToUpper
            Case "LB"
                If strName.Length > 0 Then Keep_UV(Ed.ProgUV, Ed.iProgUV_Ct, strName, iLine.ToString, strComment)
            Case "VA"
                If strName.Length = 0 Then Exit Sub
                If Not IsNumeric(strValue) Then strValue = "0"
                If If(iFindUV(Ed.GlobalUV, strName) > 0, False, iFindUV(Ed.LocalUV, strName) > 0 Or Not bGlobal(iActiveDoc)) Then
                    Keep_UV(Ed.LocalUV, Ed.iLocalUV_Ct, strName, strValue, strComment)
                Else
                    Keep_UV(Ed.GlobalUV, Ed.iGlobalUV_Ct, strName, strValue, strComment)
                End If
            Case "PG"
                bPgmming(iActiveDoc) = Val(strName & strValue) > 0
                bGlobal(iActiveDoc) = Not bPgmming(iActiveDoc)
            Case Else
                Dim F As FNDLBL = Ed.flFindLabel(M.Groups(1).Value)
                If F.Table = 4 Then
                    Set_Values(Ed.DVFs, strCode)
                ElseIf F.Table = 1 Or F.Table = 2 Then
                    If IsNumeric(strName & strValue) Then Ed.strReadSet_Var(False, M.Groups(1).Value, strName & strValue)
                End If
        End Select
    End Sub

    'Adds a label or user variable to a list, or updates the one of that name
    Private Sub Keep_UV(ByRef UV() As USER_VAR, ByRef iCt As Integer, ByVal strName As String, ByVal strValue As String, ByVal strComment As String)
        Dim i As Integer = iFindUV(UV, strName)
        If i = 0 Then
            i = UBound(UV) + 1
            ReDim Preserve UV(i)
            iCt = i
        End If
        UV(i) = New USER_VAR(strName, strValue, strComment)
    End Sub

    'Sets the values a line gives a writable drive variable of a table ("VM = 5000", "S1 = 16, 1, 1"),
    'when they are numbers, or for a trip the label it branches to ("TI = 2, ONINPUT", "TC = ONCAPT")
    Private Sub Set_Values(ByVal VFs() As MCode_VAR, ByVal strCode As String)
        Dim M As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strCode, "^\s*(\w+)\s*=?\s*(.*?)\s*$")
        Dim i As Integer = iFindVF(VFs, M.Groups(1).Value)
        Dim V() As String = M.Groups(2).Value.Split(","c)
        If i = 0 OrElse VFs(i).IVF <> "v" OrElse VFs(i).RDWR <> "w" OrElse V.Length > 3 OrElse _
           Not V.All(Function(x) IsNumeric(x) OrElse (VFs(i).CODE Like "T[ACIMPRT]" AndAlso bTestLabel(x.Trim))) Then Exit Sub
        VFs(i).VAL = V(0).Trim
        If V.Length > 1 Then VFs(i).VAL2 = V(1).Trim
        If V.Length > 2 Then VFs(i).VAL3 = V(2).Trim
    End Sub
#End Region

#Region "Assistant, simulator and analyzer helpers (finished with those parts)"
    'Prepares what the assistant dialogs show for a drive type: GlobalVFs, the drive's variables at
    'their defaults (what a terminal's dialogs read, through strRead_Var), and the Global* I/O ports
    'from the S1-S13 settings, those of the active program when an editor is active
    Public Sub InitSettings(ByVal iDrvTyp As Integer)
        FillVFs(GlobalVFs, strDrvWords(iDrvTyp))
        Dim P() As IO_PORT = {Nothing, GlobalIO1, GlobalIO2, GlobalIO3, GlobalIO4, GlobalI5, Nothing, GlobalIO7, _
                              GlobalIO8, GlobalIO9, GlobalIO10, GlobalIO11, GlobalIO12, GlobalIO13}
        For i As Integer = 1 To 13
            If P(i) Is Nothing Then Continue For
            Dim S As MCode_VAR = GlobalVFs(iFindVF(GlobalVFs, "S" & i))
            If ActiveWindow.Type = WinType.Document Then S = CTLe(iActiveDoc).mcRead_MCodeVar("S" & i)
            P(i).IO_Type = Val(S.VAL) : P(i).IO_Active = Val(S.VAL2) : P(i).IO_SrcSnk = Val(S.VAL3) : P(i).IO_Comment = ""
        Next
        'Drive types that set their points with IS and OS keep inputs 1-4 in GlobalIO1-4, the analog input
        'in GlobalI5 and outputs 1-3 in GlobalIO9-11: at the drive's start values, then as the program's
        'IS and OS lines set them
        If iFindVF(GlobalVFs, "IS") = 0 Then Exit Sub
        For i As Integer = 1 To 13
            If P(i) IsNot Nothing Then P(i).IO_Type = If(i = 5, 9, If(i > 8, 16, 0)) : P(i).IO_Active = If(i = 5, 0, 1) : P(i).IO_Comment = ""
        Next
        If ActiveWindow.Type <> WinType.Document Then Exit Sub
        For Each M As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(CTLe(iActiveDoc).rtbEditor.Text, _
                "^[ \t]*([IO])S[ \t]*=?[ \t]*(\d+)[ \t]*,[ \t]*(\d+)[ \t]*,[ \t]*(\d+)", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Multiline)
            Dim n As Integer = Val(M.Groups(2).Value) + If(M.Groups(1).Value.ToUpper = "O", 8, 0)
            If (n >= 1 And n <= 5) Or (n >= 9 And n <= 11) Then P(n).IO_Type = Val(M.Groups(3).Value) : P(n).IO_Active = Val(M.Groups(4).Value)
        Next
    End Sub

    'Current value of a drive variable as the assistant dialogs show it: the active program's
    '(editor) or the one last sent to the drive through the assistant (terminal); "Error" if unknown
    Public Function strRead_Var(ByVal strVar As String) As String
        If ActiveWindow.Type = WinType.Document Then Return CTLe(iActiveDoc).strReadSet_Var(True, strVar)
        Dim i As Integer = iFindVF(GlobalVFs, strVar)
        Return If(i > 0, GlobalVFs(i).VAL, "Error")
    End Function

    'Looks a name up, in any case. bLabel True: in the program of document iDoc, in this order its
    'global user variables (Table 1: GlobalUV), local user variables (2: LocalUV), labels (3: ProgUV)
    'and the drive's words (4: its variable table DVFs; the drive words of drive type iDevice when iDoc
    'has no editor), then in the caller's list UV (1). bLabel False: in UV only (1). TblLoc is the
    'index in that table (from 1); Table 0 and TblLoc 0: not found.
    Public Function wFindLabel(ByVal strName As String, ByVal bLabel As Boolean, ByVal UV() As USER_VAR, ByVal iDevice As Integer, ByVal iDoc As Integer) As FNDLBL
        Dim F As New FNDLBL
        If bLabel Then
            If iDoc > 0 AndAlso iDoc <= UBound(CTLe) AndAlso CTLe(iDoc) IsNot Nothing Then
                F = CTLe(iDoc).flFindLabel(strName)
            Else
                Dim VFs() As MCode_VAR = Nothing
                FillVFs(VFs, strDrvWords(iDevice))
                F.TblLoc = iFindVF(VFs, strName)
                If F.TblLoc > 0 Then F.Table = 4
            End If
            If F.Table > 0 Then Return F
        End If
        F.TblLoc = iFindUV(UV, strName)
        If F.TblLoc > 0 Then F.Table = 1
        Return F
    End Function

    'Index of a name (any case) in a label or user variable list, or 0
    Public Function iFindUV(ByVal UV() As USER_VAR, ByVal strName As String) As Integer
        If UV Is Nothing Then Return 0
        For i As Integer = 1 To UBound(UV)
            If String.Compare(UV(i).UV_Name, strName.Trim, True) = 0 Then Return i
        Next
        Return 0
    End Function

    'Index of a name (any case) in a variable table, or 0
    Public Function iFindVF(ByVal VFs() As MCode_VAR, ByVal strName As String) As Integer
        For i As Integer = 1 To UBound(VFs)
            If String.Compare(VFs(i).CODE, strName.Trim, True) = 0 Then Return i
        Next
        Return 0
    End Function

    'What an assistant dialog's label box takes: no label, or a new name (bTestLabel) the active program
    'does not use yet
    Public Function bNewLabel(ByVal strLabel As String) As Boolean
        Return strLabel.Length = 0 OrElse (bTestLabel(strLabel) AndAlso wFindLabel(strLabel, True, DummyUV, AssistantTypes.DrvTyp, iActiveDoc).Table = 0)
    End Function

    'A name the user may give a new label or variable: a letter, then letters, digits or "_", and no
    'reserved word
    Public Function bTestLabel(ByVal strName As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(strName, "^[A-Za-z][A-Za-z0-9_]*$") AndAlso Not bReservedWord(strName)
    End Function

    'Fills a list with the names of a drive type's variables and flags
    Public Sub FillVars(ByVal cbo As ComboBox, ByVal iDevice As Integer)
        cbo.Items.Clear()
        For Each strW As String In strDrvWords(iDevice)
            If strW.Split(" "c)(1) = "v" Then cbo.Items.Add(strW.Split(" "c)(0))
        Next
    End Sub

    'Fills a list with the user variables of the simulated program
    Public Sub FillUserVars(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        With CTLe(iSimActDoc)
            For i As Integer = 1 To .iGlobalUV_Ct : cbo.Items.Add(.GlobalUV(i).UV_Name) : Next
            For i As Integer = 1 To .iLocalUV_Ct : cbo.Items.Add(.LocalUV(i).UV_Name) : Next
        End With
    End Sub

    'The drive words of a drive type (1-7; none for others), "NAME KIND ACCESS VAL [VAL2 [VAL3]]" as
    'Words\DriveVars.txt lists them. The first call reads the file and fills the simulator's lists
    'MRWVars (MDI), ARWVars (MAI), LARWVars (LMMxM) and IRWVars (LMDxM and LMDAM).
    Public Function strDrvWords(ByVal iDevice As Integer) As String()
        If DrvWords Is Nothing Then
            Dim L(8) As List(Of String)
            For i As Integer = 0 To 8 : L(i) = New List(Of String) : Next
            Dim strFile As String = Path.Combine(strApp_Dir, "Words", "DriveVars.txt")
            If File.Exists(strFile) Then
                For Each strLine As String In File.ReadAllLines(strFile)
                    Dim s() As String = strLine.Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
                    If s.Length < 4 OrElse s(0).StartsWith("'") Then Continue For
                    For Each c As Char In s(3)
                        L(Val(c)).Add(String.Join(" ", s.Take(3).Concat(s.Skip(4))))
                    Next
                Next
            End If
            DrvWords = L.Select(Function(x) x.ToArray).ToArray
            MRWVars = DrvWords(6) : ARWVars = DrvWords(5) : LARWVars = DrvWords(4) : IRWVars = DrvWords(1)
        End If
        If iDevice < 0 Or iDevice > 8 Then Return New String() {}
        Return DrvWords(iDevice)
    End Function

    'Fills a variable table from drive words, each at its default value. Slot 0 stays empty, so that
    'index 0 means "not found".
    Public Sub FillVFs(ByRef VFs() As MCode_VAR, ByVal strWords() As String)
        If strWords Is Nothing Then strWords = New String() {}
        ReDim VFs(strWords.Length)
        VFs(0) = New MCode_VAR With {.CODE = "", .IVF = "", .RDWR = "", .VAL = "", .VAL2 = "", .VAL3 = ""}
        For i As Integer = 1 To strWords.Length
            Dim s As New List(Of String)(strWords(i - 1).Split(" "c))
            Do While s.Count < 6 : s.Add("") : Loop
            VFs(i) = New MCode_VAR With {.CODE = s(0), .IVF = s(1), .RDWR = s(2), .VAL = s(3), .VAL2 = s(4), .VAL3 = s(5)}
        Next
    End Sub

    'The simulator's tokenizer: the field of strLine that starts at iPos (1-based). A name, an index
    'in parentheses kept with it (s(n)), is VAR; a number NUM; an operator OP (<=, >=, <> as one); a
    'run of blanks 3; a comment to the end of the line 5; a quoted string with its quotes, "" standing
    'for one quote, 6; a comma 7; a semicolon 8; a line break, or the end of the line, 10; any other
    'character 9.
    Public Function fdFindNextField(ByVal strLine As String, ByVal iPos As Integer) As FIELD
        Dim fd As New FIELD With {.Field = "", .Type = 10}
        If iPos > Len(strLine) Then Return fd
        Dim iTypes() As Integer = {0, VAR, NUM, OP, 3, 5, 6, 7, 8, 10}
        Dim M As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strLine.Substring(iPos - 1), _
            "^(?:([A-Za-z_]\w*(?:\([^)]*\))?)|(\d+\.?\d*|\.\d+)|(<=|>=|<>|[-+*/%&|^!<>=])|([ \t]+)|('.*)|(""(?:[^""]|"""")*""?)|(,)|(;)|(\r\n?|\n))")
        fd.Type = 9 : fd.Field = strLine.Substring(iPos - 1, 1)
        For i As Integer = 1 To 9
            If M.Groups(i).Success Then fd.Type = iTypes(i) : fd.Field = M.Value
        Next
        fd.Len = fd.Field.Length
        Return fd
    End Function

    'Fills iATable (bAccel) or iDTable with the acceleration of each of the 256 steps of a ramp at
    'dRate. Type 1 is linear (dRate throughout); 2 is an S-curve whose acceleration rises from 0 and
    'falls back in straight lines, 3 one where it rises and falls as a half cosine. The jerk iJerk
    '(0-127) shortens that rise and fall from half the ramp each to almost nothing. The curve peaks
    'at dRate, so the ramp takes dAFactor (dDFactor) times as long as a linear one, stretched further
    'by the type's tweak MA_ATweak (MA_DTweak); the table's mean is dRate over that factor. Returns
    'the text of the type's tooltip.
    Public Function Fill_SCurve_AD_Table(ByVal bAccel As Boolean, ByVal dRate As Double, ByVal iType As Integer, ByVal iJerk As Integer) As String
        Dim dShape(256) As Double, dMean As Double
        Dim dRise As Double = (128 - Math.Min(Math.Max(iJerk, 0), 127)) / 256
        For i As Integer = 0 To 256
            Dim dX As Double = (Math.Min(i, 255) + 0.5) / 256
            Dim dU As Double = Math.Min(1, Math.Min(dX, 1 - dX) / dRise)
            dShape(i) = If(iType = 2, dU, If(iType = 3, (1 - Math.Cos(Math.PI * dU)) / 2, 1))
            If i < 256 Then dMean += dShape(i) / 256
        Next
        Dim dTweak() As Decimal = If(bAccel, MA_ATweak, MA_DTweak)
        Dim dFactor As Double = 1 / dMean + If(iType >= 0 AndAlso iType <= UBound(dTweak), dTweak(iType), 0)
        Dim dTable() As Double = dShape.Select(Function(d) dRate / dFactor * d / dMean).ToArray
        If bAccel Then
            iATable = dTable : dAFactor = dFactor
        Else
            iDTable = dTable : dDFactor = dFactor
        End If
        Return If(bAccel, "Accel", "Decel") & " Type " & iType & ": " & If(iType = 2, "S-Curve, straight jerk", If(iType = 3, "S-Curve, cosine jerk", "Linear")) & _
            If(iType = 2 Or iType = 3, "; Jerk " & iJerk, "") & "; Time x " & dFactor.ToString("0.0000")
    End Function

    Public Sub Fill_UV1_with_UV2(ByRef UV1 As USER_VAR, ByVal UV2 As USER_VAR)
        UV1 = UV2
    End Sub

    Public Sub Fill_P1_with_P2(ByRef P1 As IO_PORT, ByVal P2 As IO_PORT)
        P1.IO_Type = P2.IO_Type : P1.IO_Active = P2.IO_Active : P1.IO_SrcSnk = P2.IO_SrcSnk : P1.IO_Comment = P2.IO_Comment
    End Sub

    Public Function strByteArray_To_String(ByVal bytes() As Byte, ByVal iStart As Integer) As String
        Return System.Text.Encoding.GetEncoding(1252).GetString(bytes, iStart, bytes.Length - iStart)
    End Function
#End Region

End Module
