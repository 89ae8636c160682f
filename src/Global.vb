Option Explicit On

Imports System
Imports System.IO
Imports System.Math
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Management
Imports System.Threading
Imports System.Globalization

Module [Global]
    Private MyNameIs As String = ""
    Private RdString As String = "man"

    Private Last As String
    Private First As String
    Private RemainsDays As String

    Private strOldDay As String
    Private strOldMonth As String
    Private strOldYear As String
    Private RemainsDays1 As Integer
    Private mintSystem_UsedTrialDays As Integer
    Public StartDate As String
    Public LastDate As String
    Public FinalDate As String
    Public FinalDateTime As String
    Public Const MaxSymptoms = 29
    Public Const DEMOMaxSymptoms = 2
    Public Const DEMOMaxArticles = 5
    Public Const DEMOMaxRemedies = 50
    Public Const DemoMod = 100
    Private PortError As Integer
    Public W_Med As String              ''' Mediciene name for the current locmil physick info value
    Public W_Pot As String              ''' Potensy name for the current loocmil physick info value
    Public W_PatchVal As Integer        ''' PatchNo for the current name value
    Public W_NLcns As Integer           ''' (234, 345, 456, etc ) Active license number of the current user
    
    Public W_OrganonId As String        ''' (1,2,3,4,.....) Active organon id of the current user 
    Public W_TxtWriter As String        ''' Text Writer
    Public W_VerType As String          ''' Version Type of this software
    Public W_InitDate As String         ''' Initial Date of System Use
    Public W_FirstDate As String        ''' Initial Date of Expired date
    Public W_LastAccsDate As String     ''' Last Date of System Accessed
    Public W_VolumeId As String         ''' User Volume (C:/) unique Id
    Public W_MotherBrdId As String      ''' Computer Mother Board unique Id
    Public W_MacAddr As String          ''' Computer Network Mac Address
    Public W_CpuId As String            ''' Computer Processor Unique Id
    Public W_Key As String              ''' Intergated key that proved the first Condition is true
    Public W_DaysLeft As String         ''' Remains Days for Accesing this application
    Public W_RegDialogSwitch As Integer ''' Register Dialog Switch ReDaw('RemainDays')
    
    Public W_dbFiles As String         ''' Database file names
    Public W_SqliteFile As String
    Public W_SqlitePerson As String
    Public StdDirSqlite As String      ''' The Standard Path Directory for Sqlite File
    Public SqlitePerson As String      ''' Name of Sqlite file
    Public StrStdDir As String         ''' The Standard Path Directory for Patients Data
    Public EktypDirCon As String       ''' Connection with the special directory
    Public Enum TestPacth As Integer
        UnTouched = 0
        Psycho = 1
        Completion = 2
        Modality = 3
        Errror = 4
        OldMesures = 5
    End Enum ''Define what type of patch we create

    Public Enum Patch As Integer
        StartTone = 1
        StopTone = 0
    End Enum

    Public W_LName As String                ''' Lname for the current Name
    Public W_FName As String                ''' FName for the current Name
    Public W_PersonId As Integer            ''' PatientId for the current Name
    Public W_YY As String                   ''' Yy for the current Name
    Public W_MM As String                   ''' Mm for the current Name
    Public W_DD As String                   ''' Dd for the current Name
    Public W_YIdx As Integer                ''' Year for the current Name
    Public W_MIdx As Integer                ''' MOnth for the current Name
    Public W_DIdx As Integer                ''' Day for the current Name
    Public W_EyeClr As String               ''' (XANTH,GALANIA, KAFETIZA,...)eyes color for the current Name
    Public W_HairClr As String              ''' (MAVRA,KAFETIZA,KSANTHIA)
    Public W_EyeClrIdx As Integer
    Public W_HairClrIdx As Integer
    Public W_Sxolio As String
    Public W_LastUpdate As String           ''' (Current Date & Time of Editing)
    
    Public W_RegResult As Boolean  ''' Return value from the database “RegDb.mdb”.

    '''''Global variables for the databases
    Public strSQL As String
    Public i As Integer
    Public ConStr As String

    Public Dapda As System.Data.OleDb.OleDbDataAdapter
    Public Dapds As DataSet
    Public StdDirCon As String      ''' Connection with the standard directory
    Public W_WebSite As String      ''' Web Site of the Software Producer
    Public W_PreFix As String       ''' PreFix Number for Greek or English
    Public W_Lang As Integer        ''' Language to render Theophrastus (English or Greek)
    Public W_AppLang As Integer     ''' Language to render Theophrastus (English or Greek)
    Public W_Rmdy As String         ''' Remedy code Number
    Public W_ExpDate As String
    Public W_Status As Integer
    Public W_ORGANISNOS As Integer  ''' Use of Organon or Organon1
    Public W_INDEXES As Integer     ''' Use of Find Remedy Repo
    Public W_REMEDIES As Integer    ''' Use of Find Remedy in Rmds
    Public W_DOCUMENTS As Integer   ''' Use of Document Rmds
    Public W_SUGGESTIONS As Integer ''' Use of Compare Two Remedy
    Public W_PdfDOCUMENTS As Integer ''' 
    Public W_RMDY_DOCS As Integer   ''' 
    Public W_PDF_BOOKS As Integer   ''' 
    Public W_PERSONS As Integer     ''' Use of Persons 
    Public W_VISITS As Integer      ''' Use of Visit Person 
    Public W_ABOUT As Integer       ''' Use of Info Program
    Public W_LEXICO As Integer      ''' Use of Dictionary Lexico
    Public W_CLP_BOARD As Integer   ''' Use of Theophrastus Letters
    Public W_SortRepertory As Integer   ''' Use of Sorting Repertorisation list
    Public W_LstPrescription As New ListBox ''' List A for keeping Prescriptions
    Public W_LstMed As New ListBox ''' List A for keeping Prescriptions
    Public W_LstSymptms As New ListBox ''' List A for keeping Prescriptions

    Public W_Symptom() As String = {"", "", "", "", "", ""}           ''' 0:=Chief Complaint,
    '''(1:=General Sym,2:=Desires/Agrversions,3:= Physical,4:= Modalities,5:= Mentals
    Public W_DaysExpired As Boolean = False ''' To find out if the days of this version had expired
    Public W_KeyNum As String = "0000000000" ''' The Key for running the Decrypt() function 
    Public W_Store As Boolean = False       ''' If newly registered user pressed the Save Menu store = True
    Public W_StrFind As String = ""         ''' Searching for strings in each 5 List

    Public W_AppUser As String = ""         '''The name of running User
    Public W_Email As String = ""           '''The Email of running User
    Public W_Msg As String

    Public W_Assembly As String

    Private Const MF_BYPOSITION As Integer = &H400
    Private Const MF_REMOVE As Integer = &H1000

    Public Sub DisableCloseButton(ByVal hwnd As IntPtr)

        ' Get the handle to the System Menu.
        Dim sysMenu As IntPtr
        Try
            sysMenu = GetSystemMenu(hwnd, 0)
        Catch ex As Exception When TypeOf ex Is EntryPointNotFoundException OrElse TypeOf ex Is DllNotFoundException
            Return ' No user32 here (not Windows): the window keeps its close button.
        End Try

        ' If the Window system menu has been initialized,remove the ‘Close’ menu item and its separator line. 
        If sysMenu.Equals(IntPtr.Zero) = False Then
            ' Find how many menu items are there
            Dim cnt As Integer = GetMenuItemCount(sysMenu)

            If cnt > 0 Then
                ' Remove the last two menu items, which are the separator and the Close menu item.
                RemoveMenu(sysMenu, cnt - 1, MF_BYPOSITION Or MF_REMOVE)
                RemoveMenu(sysMenu, cnt - 2, MF_BYPOSITION Or MF_REMOVE)

                ' Redraw the menu bar.
                DrawMenuBar(hwnd)
            End If
        End If

    End Sub 'DisableCloseButton()

    ' Declare function to find out the ‘System’ menu.
    Private Declare Auto Function GetSystemMenu Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal bRevert As Integer) As IntPtr

    ' Declare function to get the number of menu items in a specified menu.
    Private Declare Auto Function GetMenuItemCount Lib "user32.dll" (ByVal hMenu As IntPtr) As Integer

    ' Declare function to refresh the menu bar.
    Private Declare Ansi Function DrawMenuBar Lib "user32.dll" (ByVal hwnd As IntPtr) As Boolean

    ' Declare function to remove an existing System menu item.
    Private Declare Auto Function RemoveMenu Lib "user32.dll" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer

    Public mySPort As New SerialPort
    Public W_TeoGPinOn As Boolean = False  ''True if Theophrastus Set Patch.G Device's Ypin Led on,False if off
    Public W_ZeusGPinOn As Boolean = False '' as Above
    Public W_TeoTPinOn As Boolean = False  ''True if Theophrastus Set Patch.T Device's Ypin Led on,False if off
    Public W_ZeusTPinOn As Boolean = False '' as Above
    Public W_PatchVal_Run As Integer = 0            ''' Patch Value Running for Fast
    Public W_Encrypt As Boolean = True              ''' Choose the Bar Code for encrypt at rendering summary
    Public OrganON As Integer = 0                   ''' 0=ThreadPo,1=Organon,2=ThreadDb (Organon Data)
    Public W_CmdQue As New ListBox
    Public W_Hght As String = "160"
    Public W_Weight As String = "70"
    Public W_Sex As Integer = 1
    Public W_TimCnt As Integer = 0
    Public W_Modalities As New ListBox
    Public cur As New Form ''' Current Form 
    Public CurFrm As New Form ''' Current Form 
    Public FrmEnable As Boolean = False ''' Is a child active on a control
    'Get the volume serial
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    Public Structure IdText
        Public id As Integer
        Public Val As String

        Public Sub New(ByVal _id As Integer, ByVal _Val As String)
            Me.id = _id
            Me.Val = _Val
        End Sub

        Public Overrides Function ToString() As String
            Return Val
        End Function

        Public Function GetId() As Long
            Return id
        End Function

        Public Function GetVal() As String
            Return Val
        End Function
    End Structure ''End IdText Structure

    Public Structure aaText
        Public aa As Integer
        Public Name As String

        Public Sub New(ByVal _aa As Integer, ByVal _Name As String)
            Me.aa = _aa
            Me.Name = _Name
        End Sub

        Public Overrides Function ToString() As String
            Return aa.ToString & ":" & Name
        End Function

        Public Function Getaa() As Long
            Return aa
        End Function

        Public Function GetName() As String
            Return Name
        End Function
    End Structure ''End aaText Structure


    Public Structure TblsIndx
        Public TblName, Name_En, Name_Gr As String
        Public TblType As Integer

        Public Sub New(ByVal _TblName As String, ByVal _Name_En As String, ByVal _Name_Gr As String, ByVal _TblType As Integer)
            TblName = _TblName
            Name_En = _Name_En
            Name_Gr = _Name_Gr
            TblType = _TblType
        End Sub

        Public Overrides Function ToString() As String
            If W_Lang = 1 Then
                Return Name_Gr & Environment.NewLine & Name_En
            Else
                Return Name_En
            End If
        End Function

        Public Function GetTblName() As String
            Return TblName
        End Function

        Public Function GetName_En() As String
            Return Name_En
        End Function

        Public Function GetName_Gr() As String
            Return Name_Gr
        End Function

        Public Function GetTblType() As Integer
            Return TblType
        End Function
    End Structure 'TblsIndx 

    Public Structure TblLexico
        Public Name_En, Name_Gr As String
        Public Sub New(ByVal _Name_En As String, ByVal _Name_Gr As String)
            Name_En = _Name_En
            Name_Gr = _Name_Gr
        End Sub
        Public Overrides Function ToString() As String
            If W_Lang = 1 Then
                Return Name_Gr
            Else
                Return Name_En
            End If
        End Function
        Public Function GetName_En() As String
            Return Name_En
        End Function
        Public Function GetName_Gr() As String
            Return Name_Gr
        End Function
    End Structure 'TblLexico 

    Public Structure AbbrvType
        Public ID As Integer
        Public Abbreviation, R_Abbreviation, Holography As String

        Public Sub New(ByVal _ID As Integer, ByVal _Abbreviation As String, ByVal _R_Abbreviation As String, ByVal _Holography As String)
            ID = _ID
            Abbreviation = _Abbreviation
            R_Abbreviation = _R_Abbreviation
            Holography = _Holography
        End Sub

        Public Overrides Function ToString() As String
            Return Holography
        End Function

        Public Function GetTID() As Integer
            Return ID
        End Function

        Public Function GetAbbreviation() As String
            Return Abbreviation
        End Function

        Public Function GetR_Abbreviation() As String
            Return R_Abbreviation
        End Function

        Public Function GetHolography() As String
            Return Holography
        End Function
    End Structure 'AbbrvType

    <Serializable()> _
    Public Structure Diseases
        Public TblName As String
        Public Id As Integer
        Public ParentId As Integer
        Public Level As Integer
        Public Rubric As String
        Public T_Rubric As String
        Public Medicin As String
        Public Refrns As String
        Public HasChildren As String

        Public Sub New(ByVal _TblName As String, _
                       ByVal _Id As Integer, _
                       ByVal _ParentId As Integer, _
                       ByVal _Level As Integer, _
                       ByVal _Rubric As String, _
                       ByVal _T_Rubric As String, _
                       ByVal _Medicin As String, _
                       ByVal _Refrns As String, _
                       ByVal _HasChildren As String)
            TblName = _TblName
            Id = _Id
            ParentId = _ParentId
            Level = _Level
            Rubric = _Rubric
            T_Rubric = _T_Rubric
            Medicin = _Medicin
            Refrns = _Refrns
            HasChildren = _HasChildren
        End Sub

        Public Overrides Function ToString() As String
            If W_Lang = 1 Then
                Return T_Rubric & Environment.NewLine & Rubric
            Else
                Return Rubric
            End If
        End Function

        Public Function GetId() As Integer
            Return Id
        End Function

        Public Function GetParentId() As Integer
            Return ParentId
        End Function

        Public Function GetLevel() As Integer
            Return Level
        End Function

        Public Function GetRubrich() As String
            Return Rubric
        End Function

        Public Function GetT_Rubrich() As String
            Return T_Rubric
        End Function

        Public Function GetMedicin() As String
            Return Medicin
        End Function

        Public Function GetRefrns() As String
            Return Refrns
        End Function

        Public Function GetTblName() As String
            Return TblName
        End Function

        Public Function GetHasChildren() As String
            Return HasChildren
        End Function
    End Structure 'Diseases

    Public Structure PersonType
        Public id As Integer
        Public FrName As String
        Public LstName As String

        Public Sub New(ByVal _id As Integer, ByVal _FrName As String, ByVal _LstName As String)
            Me.id = _id
            Me.FrName = _FrName
            Me.LstName = _LstName
        End Sub

        Public Overrides Function ToString() As String
            Return LstName & " - " & FrName
        End Function

        Public Function GetId() As Long
            Return id
        End Function

        Public Function FirstName() As String
            Return FrName
        End Function

        Public Function LastName() As String
            Return LstName
        End Function
    End Structure ''End PersonType Structure

    Public Structure MiasmaType
        Implements IComparable(Of MiasmaType)
        Public id As Integer
        Public Val As Integer

        Public Sub New(ByVal _id As Integer, ByVal _Val As Integer)
            Me.id = _id
            Me.Val = _Val
        End Sub

        Public Overrides Function ToString() As String
            Return CStr(id)
        End Function

        Public Function GetId() As Long
            Return id
        End Function

        Public Function GetVal() As Long
            Return Val
        End Function

        Public Function CompareTo(ByVal other As MiasmaType) As Integer Implements IComparable(Of MiasmaType).CompareTo
            Return Val.CompareTo(other.Val)
        End Function

    End Structure ''End MiasmaType

    Public Structure SymptomType
        Public aa, Weight As Integer
        Public Remedy, Symptom As String

        Public Sub New(ByVal _aa As Integer, ByVal _Weight As Integer, ByVal _Remedy As String, ByVal _Symptom As String)
            Me.aa = _aa
            Me.Weight = _Weight
            Me.Remedy = _Remedy
            Me.Symptom = _Symptom
        End Sub

        Public Overrides Function ToString() As String
            Return "- " & Weight.ToString & " - " & Symptom
        End Function

        Public Function Getaa() As Long
            Return aa
        End Function

        Public Function GetWeight() As Long
            Return Weight
        End Function

        Public Function GetRemedy() As String
            Return Remedy
        End Function

        Public Function GetSymptom() As String
            Return Symptom
        End Function
    End Structure ''End Symptom Structure

    Public Structure RemedyType
        Public Cnt As Integer
        Public RemName As String
        Public Val2Srch As String

        Public Sub New(ByVal _Cnt As Integer, ByVal _RemName As String, ByVal _Val2Srch As String)
            Me.Cnt = _Cnt
            Me.RemName = _RemName
            Me.Val2Srch = _Val2Srch
        End Sub

        Public Overrides Function ToString() As String
            Return Cnt & " - " & RemName & " - " & Val2Srch

        End Function

        Public Function GetCnt() As Long
            Return Cnt
        End Function

        Public Function GetRemName() As String
            Return RemName
        End Function

        Public Function GetVal2Srch() As String
            Return Val2Srch
        End Function
    End Structure ''End RemedyType Structure


    Public Structure BestWorst
        Public GenId, GroupId, BWId As Integer
        Public BWName As String


        Public Sub New(ByVal _GenId As Integer, ByVal _GroupId As Integer, ByVal _BWId As Integer, ByVal _BWName As String)
            GenId = _GenId
            GroupId = _GroupId
            BWId = _BWId
            BWName = _BWName
            If BWName = "" Then BWName = "N/A"
        End Sub

        Public Overrides Function ToString() As String
            Return BWName
        End Function

        Public Function GetGroupId() As Integer
            Return GroupId
        End Function

        Public Function GetBWId() As Integer
            Return BWId
        End Function

        Public Function GetGenId() As Integer
            Return GenId
        End Function
    End Structure ''End BestWorst Structure

   
    Public Enum TestResult As Integer
        Regi = 0
        Same = 1
        Diff = 2
        Errr = 3
    End Enum

    Public Function AvlCrtAdminFile(ByVal FlPath As String) As Boolean
        Dim FlNo As Integer
        Dim FlInfo As FileInfo
        Dim Sw As StreamWriter

        If File.Exists(FlPath) = True Then Return False
        FlNo = Today.DayOfYear
        Dim Year As Integer = Today.Year
        W_VerType = "vt=0000"
        W_InitDate = "dt1=" & FlNo & "," & Year
        W_LastAccsDate = "dt2=" & FlNo & "," & Year
        W_VolumeId = "id1=" & GetVolumeSerial()
        W_MotherBrdId = "id2=" & GetMotherBoardID()
        W_MacAddr = "id3=" & GetMACAddress()
        W_CpuId = "id4=" & GetProcessorId()

        W_Key = "key=" & ChkPoint(W_VerType) & "," & ChkPoint(W_InitDate) & "," & ChkPoint(W_LastAccsDate) & "," & ChkPoint(W_VolumeId) & "," & ChkPoint(W_MotherBrdId)
        W_Key = W_Key & "," & ChkPoint(W_MacAddr) & "," & ChkPoint(W_CpuId)

        'Create or recreate this Administrator Database. Makes this to a new file addressing
        Sw = New StreamWriter(FlPath, False, System.Text.Encoding.UTF8)
        Sw.WriteLine(Coding(W_VerType))
        Sw.WriteLine(Coding(W_InitDate))
        Sw.WriteLine(Coding(W_LastAccsDate))
        Sw.WriteLine(Coding(W_VolumeId))
        Sw.WriteLine(Coding(W_MotherBrdId))
        Sw.WriteLine(Coding(W_MacAddr))
        Sw.WriteLine(Coding(W_CpuId))
        Sw.WriteLine(W_Key)
        Sw.Close()
        'Set the Admin database attributes to hidden whether has been encrypted.
        FlInfo = My.Computer.FileSystem.GetFileInfo(FlPath)
        FlInfo.Attributes = FileAttributes.Hidden
        Return True
    End Function

    Public Function AvlRdAdminFile(ByVal FILE_NAME As String) As Boolean
        ''Admin Code verification according to created by Code database. Reporting Return True or False.
        Dim InputLicCode, GeneratedVolumeId As String
        Dim Ptr As StreamReader

        If File.Exists(FILE_NAME) = False Then Return False
        Ptr = New StreamReader(FILE_NAME)
        W_VerType = DeCoding(Ptr.ReadLine)
        W_InitDate = DeCoding(Ptr.ReadLine)
        W_LastAccsDate = DeCoding(Ptr.ReadLine)
        W_VolumeId = DeCoding(Ptr.ReadLine)
        W_MotherBrdId = DeCoding(Ptr.ReadLine)
        W_MacAddr = DeCoding(Ptr.ReadLine)
        W_CpuId = DeCoding(Ptr.ReadLine)
        W_Key = Ptr.ReadLine
        Ptr.Close()
        InputLicCode = "key=" & ChkPoint(W_VerType) & "," & ChkPoint(W_InitDate) & "," & ChkPoint(W_LastAccsDate) & "," & ChkPoint(W_VolumeId) & "," & ChkPoint(W_MotherBrdId)
        InputLicCode = InputLicCode & "," & ChkPoint(W_MacAddr) & "," & ChkPoint(W_CpuId)
        If InputLicCode = W_Key Then
        Else
            MessageBox.Show("Λάθος κωδικός χρήσης", "Διαχείριση Κοινοχρήστων Δαπανών", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        GeneratedVolumeId = "id1=" & GetVolumeSerial()
        If GeneratedVolumeId <> W_VolumeId Then
            MessageBox.Show("Λάθος κωδικός χρήσης", "Διαχείριση Κοινοχρήστων Δαπανών", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Public Function AvlSystemPath() As String
        Dim strCurrPath As String = System.Environment.SystemDirectory
        Dim arrPaths() As String = Split(System.Environment.GetEnvironmentVariable("PATH"), ";")
        If strCurrPath = "" Then strCurrPath = System.Windows.Forms.Application.StartupPath
        Return strCurrPath
    End Function

    Public Function AvlWrtAdminFile(ByVal FlPath As String) As Boolean
        Dim Sw As StreamWriter
        Dim FlInfo As FileInfo
        W_Key = "key=" & ChkPoint(W_VerType) & "," & ChkPoint(W_InitDate) & "," & ChkPoint(W_LastAccsDate) & "," & ChkPoint(W_VolumeId) & "," & ChkPoint(W_MotherBrdId)
        W_Key = W_Key & "," & ChkPoint(W_MacAddr) & "," & ChkPoint(W_CpuId)
        If File.Exists(FlPath) = True Then
            'Set the Admin database attributes to off hidden discretly created files
            FlInfo = My.Computer.FileSystem.GetFileInfo(FlPath)
            FlInfo.Attributes = FileAttributes.Normal
            'Create or recreate this Administrator Database. Makes this to a new file addressing
            Sw = New StreamWriter(FlPath, False, System.Text.Encoding.UTF8)
            Sw.WriteLine(Coding(W_VerType))
            Sw.WriteLine(Coding(W_InitDate))
            Sw.WriteLine(Coding(W_LastAccsDate))
            Sw.WriteLine(Coding(W_VolumeId))
            Sw.WriteLine(Coding(W_MotherBrdId))
            Sw.WriteLine(Coding(W_MacAddr))
            Sw.WriteLine(Coding(W_CpuId))
            Sw.WriteLine(W_Key)
            Sw.Close()
            'Set the Admin database attributes to hidden whether has been encrypted.
            FlInfo.Attributes = FlInfo.Attributes Or FileAttributes.Hidden
        End If
        Return True
    End Function

    'Returns the MAC address. Returns the first 
    'MAC address found, at this time.
    Friend Function GetMACAddress() As String
        Dim mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        Dim MACAddress As String = String.Empty
        For Each mo As ManagementObject In moc
            If (MACAddress.Equals(String.Empty)) Then
                If CBool(mo("IPEnabled")) = True Then MACAddress = mo("MacAddress").ToString()
                mo.Dispose()
            End If
            MACAddress = MACAddress.Replace(":", String.Empty)
        Next
        Return MACAddress
    End Function

    'Returns the drive volume serial number.
    'Param: the drive to check (C, A, F...) default = C.
    Friend Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        Dim disk As ManagementObject = New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
        disk.Get()
        Return disk("VolumeSerialNumber").ToString()
    End Function

    Friend Function GetMotherBoardID() As String
        Dim strMotherBoardID As String = String.Empty
        Dim query As SelectQuery = New SelectQuery("Win32_BaseBoard")
        Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        For Each info In search.Get()
            strMotherBoardID = info("SerialNumber").ToString()
        Next
        Return (strMotherBoardID)
    End Function

    Public Function GetProcessorId() As String
        Dim strProcessorId As String = String.Empty
        Dim query As SelectQuery = New SelectQuery("Win32_processor")
        Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        For Each info In search.Get()
            strProcessorId = info("processorId").ToString()
        Next
        Return (strProcessorId)
    End Function

    Public Function ChkPoint(ByVal Str As String) As String
        Dim i As Integer
        Dim CharPatch As Char
        Dim Chck As Integer
        Chck = 0
        For i = 0 To Str.Length - 1
            CharPatch = Mid(Str, i + 1, 1)
            Chck += AscW(CharPatch)
        Next
        Return Chck.ToString
    End Function

    Public Function Coding(ByVal InStr As String) As String
        'InStr - Input string to encode 
        'OutStr - output string encoded
        Dim Str As Integer
        Dim StrLen As Integer
        Dim OutStr As String = ""
        Dim Poistr As Integer
        Dim StrDecode As String = ""
        Dim FinStr As String = ""

        StrDecode = "/$.&'(*+,-#)%VKYW4ZHIXL:?;<@=>QA1U2EOPRS03BFC5D7G8MJ6N9T[\]^_`enotuvlmqadbcpwxrskyzfghij}{|~"
        For Str = 35 To 126
            FinStr = FinStr & ChrW(Str)
        Next
        StrLen = InStr.Length
        For Str = 1 To StrLen
            For Poistr = 1 To 91
                If Mid(InStr, Str, 1) = Mid(FinStr, Poistr, 1) Then
                    OutStr = OutStr & Mid(StrDecode, Poistr, 1)
                    Exit For
                End If
            Next Poistr
        Next Str
        Return OutStr
    End Function

    Public Function DeCoding(ByVal InStr As String) As String
        'InStr - Input string to decode
        'OutStr - output string decoded
        Dim Str As Integer
        Dim StrLen As Integer
        Dim OutStr As String = ""
        Dim Poistr As Integer
        Dim StrDecode As String = ""
        Dim FinStr As String = ""

        StrDecode = "/$.&'(*+,-#)%VKYW4ZHIXL:?;<@=>QA1U2EOPRS03BFC5D7G8MJ6N9T[\]^_`enotuvlmqadbcpwxrskyzfghij}{|~"
        For Str = 35 To 126
            FinStr = FinStr & ChrW(Str)
        Next
        StrLen = InStr.Length
        For Str = 1 To StrLen
            For Poistr = 1 To 91
                If Mid(InStr, Str, 1) = Mid(StrDecode, Poistr, 1) Then
                    OutStr = OutStr & Mid(FinStr, Poistr, 1)
                    Exit For
                End If
            Next Poistr
        Next Str
        Return OutStr
    End Function

    '''Writing and registering values on the registers
    Public Function WriteReg1602(ByVal Rkey As Integer) As Boolean
        Dim T1, T3 As Integer
        Try
            Dim Key1602 As RegistryKey
            Key1602 = Registry.LocalMachine.OpenSubKey("Software\1602", True)
            If Key1602 Is Nothing Then
                Key1602 = Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
                Key1602.CreateSubKey("1602")
                T1 = 1 : T3 = 1
                Key1602.SetValue("T1", T1)
                Key1602.SetValue("T3", T3)
                Key1602.Close()
            End If
            Key1602 = Registry.LocalMachine.OpenSubKey("Software\1602", True)
            T1 = CInt(Key1602.GetValue("T1"))
            T3 = CInt(Key1602.GetValue("T3"))
            Select Case Rkey
                Case 1
                    T1 = T1 + 1
                    If T1 > 99999 Then T1 = 1
                    Key1602.SetValue("T1", T1)
                Case 3
                    T3 = T3 + 1
                    If T3 > 99999 Then T3 = 1
                    Key1602.SetValue("T3", T3)
            End Select
            Key1602.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '''Reading the valuse from the registers
    Public Function RdReg1602() As Integer

        Try
            Dim Key1602 As RegistryKey
            Dim strCode As String = ""
            Dim T1, T3 As Integer
            Key1602 = Registry.LocalMachine.OpenSubKey("Software\1602", True)
            If Key1602 Is Nothing Then
                Return 0
            Else
                T1 = CInt(Key1602.GetValue("T1"))
                T3 = CInt(Key1602.GetValue("T3"))
            End If
            Return (T1)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function Regedit(ByVal TrialPeriod As Integer) As String
        Try
            Dim resTemp As String
            Dim Key1 As RegistryKey

            resTemp = ""
            Key1 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
            If Key1 Is Nothing Then
                Key1 = Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
                Key1.CreateSubKey("Talvilor\Handling")
                Key1.Close()
                If WriteValue(TrialPeriod) = False Then Return "003Χρειάζεται αυξημένα δικαιώματα ο χρήστης"
            Else
                resTemp = GetValueFromReg(TrialPeriod)
                Return resTemp
            End If
        Catch ex As Exception
            Return "003Χρειάζεται αυξημένα δικαιώματα ο χρήστης"
        End Try
        Return ""
    End Function

    ''' Rdregies the values from the registers
    Public Function RdRegTalvilor() As Integer
        Try
            Dim resTemp As String
            Dim Key1 As RegistryKey

            resTemp = ""
            Key1 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
            If Key1 Is Nothing Then
                Return 0
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function AddDays(ByVal DaysNum As Integer) As String
        Dim Year, Day As Integer
        Year = Today.Year
        Day = Today.DayOfYear + DaysNum
        If Day > 365 Then
            Year = Year + 1
            Day = Day - 365
        End If
        Dim DataKey As String
        DataKey = Year.ToString + Day.ToString
        Return DataKey
    End Function
    Public Function WriteValue(ByVal TrialPeriod As Integer) As Boolean
        Dim AppName As String = Application.ProductName
        Dim AppVersion As String = Application.ProductVersion
        Dim AppPath As String = Application.LocalUserAppDataPath
        Dim AppActiveDir As String = Application.ExecutablePath
        Dim Key1 As RegistryKey
        Dim UsedDate As String
        Dim signData As String
        Dim UserKey As String
        Dim ComputerKey As String

        Try
            Key1 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
            StartDate = Today.Year.ToString + Today.DayOfYear.ToString
            LastDate = AddDays(TrialPeriod)
            FinalDate = Coding(StartDate & ";" & LastDate)
            Key1.SetValue("System_In", FinalDate)
            ''' Holds  the data for the counting days
            UsedDate = Today.Year.ToString + Today.DayOfYear.ToString
            Key1.SetValue("System_Used", Coding(UsedDate))
            Key1.SetValue("AppName", AppName)
            Key1.SetValue("AppVertion", AppVersion)
            Key1.SetValue("AppUPath", AppPath)
            Key1.SetValue("AppPath", AppActiveDir)
            UserKey = Coding(GetVolumeSerial())
            ComputerKey = Coding(GetProcessorId())
            Key1.SetValue("Us", UserKey)
            Key1.SetValue("Uc", ComputerKey)
            signData = ChkPoint(FinalDate)
            Key1.SetValue("SIR", signData)
            signData = ChkPoint(UsedDate)
            Key1.SetValue("SUR", signData)
            Key1.Flush()
            Key1.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function DaysPassed(ByVal FDay As String, ByVal FYear As String) As Integer ''' Return numbers of days passed from first time usage
        Dim firstDate As Integer = CInt(FDay)
        Dim firstYear As Integer = CInt(FYear)
        Dim WorkYear As Integer
        Dim WorkDay As Integer
        WorkYear = Today.Year
        WorkDay = Today.DayOfYear
        If WorkYear = firstYear Then
            Return (WorkDay - firstDate)
        ElseIf WorkYear = (firstYear + 1) Then
            Return (WorkDay - firstDate + 365)
        End If
        Return (-1)
    End Function

    Public Function GetValueFromReg(ByVal mintTrialPeriod As Integer) As String
        Dim Result As String = ""
        Dim StrArray(4) As String
        Dim separator() As Char
        Dim Key1 As RegistryKey
        Dim sysSignIn As String, currSIR As String
        Dim StDate As String
        ''' Get the value from the register
        Key1 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
        sysSignIn = Key1.GetValue("System_In")
        currSIR = Key1.GetValue("SIR")
        If sysSignIn = "" Then
            ''' If the Private Registration has been deleted but not the Public 
            ''' for any reasons don't Accept anything 
            Return "004Έχεις αλλάξει κάποια στοιχεία στην Εφαρμογή. ΕΧΑΣΕΣ ΤΟ ΔΙΚΑΙΩΜΑ ΔΟΚΙΜΑΣΤΙΚΗΣ ΧΡΗΣΗΣ."
        Else
            Dim strYear As String, strDay As String
            StDate = DeCoding(sysSignIn)

            If ChkPoint(sysSignIn) = currSIR Then
                separator = New Char() {";"}
                StrArray = StDate.Split(separator)
                Last = StrArray(1)
                First = StrArray(0)
                strYear = First.Substring(4)
                strDay = First.Substring(0, 4)
                RemainsDays = DisplayApplicationStatus(DaysPassed(strYear, strDay), mintTrialPeriod)
                If RemainsDays1 < 1 Then
                    Return "004Η περίοδος δοκιμής τελείωσε!! Πρέπει να αγοράσετε την άδεια χρήσης"
                End If
                ''' Checks it the user changes the computer time before accessing the application
                Result = GetLastAccessDateTime()
                If Result <> "LogIn" Then
                    Return Result
                End If
                Return ("001Σου απομένουν " & RemainsDays1 & " ημέρες(α) για δωρεάν περίοδο δοκιμής.")

            Else
                Return "004Έχεις αλλάξει κάποια στοιχεία στην Εφαρμογή. ΕΧΑΣΕΣ ΤΟ ΔΙΚΑΙΩΜΑ ΔΟΚΙΜΑΣΤΙΚΗΣ ΧΡΗΣΗΣ."
            End If
        End If
    End Function

    Public Function GetLastAccessDateTime() As String
        Dim currSUR As String
        Dim strYear As String, strDay As String
        Dim daysUsed As Integer
        Dim sysSignUsed As String, Key2 As RegistryKey, strSUPMtest As String, StDate As String
        Key2 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
        currSUR = Key2.GetValue("SUR")
        Try
            sysSignUsed = Key2.GetValue("System_Used")
            StDate = DeCoding(sysSignUsed)
            strSUPMtest = ChkPoint(StDate)
            If strSUPMtest <> currSUR Then
                Return "004Έχεις αλλάξει κάποια στοιχεία στην Εφαρμογή. ΕΧΑΣΕΣ ΤΟ ΔΙΚΑΙΩΜΑ ΔΟΚΙΜΑΣΤΙΚΗΣ ΧΡΗΣΗΣ."
            Else
                strDay = StDate.Substring(4)
                strYear = StDate.Substring(0, 4)
                daysUsed = DaysPassed(strDay, strYear)
                If daysUsed < 0 Then
                    Return "004Άλλαξες την ημερομηνία στον υπολογιστή σου με το χέρι. ΕΧΑΣΕΣ ΤΟ ΔΙΚΑΙΩΜΑ ΔΟΚΙΜΑΣΤΙΚΗΣ ΧΡΗΣΗΣ."
                End If
                Return "LogIn"
            End If
        Catch ex As Exception
            Key2.Close()
            Return "003Χρειάζεται αυξημένα δικαιώματα ο χρήστης"
        End Try
    End Function

    Public Sub SaveLastAceessDateTime()
        Dim signData As String
        Dim Key2 As RegistryKey
        Try
            Key2 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
            ''' Holds the data for the counting 
            Dim Year As Integer = Today.Year
            Dim Day As Integer = Today.DayOfYear
            Dim userDaysUsed As String = Year.ToString + Day.ToString
            FinalDateTime = Coding(userDaysUsed)
            Key2.SetValue("System_Used", FinalDateTime)
            signData = ChkPoint(userDaysUsed)
            Key2.SetValue("SUR", signData)
            Key2.Flush()
            Key2.Close()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub SaveErrorAceess()
        Dim signData As String
        Dim Key2 As RegistryKey
        Try
            Key2 = Registry.LocalMachine.OpenSubKey("Software\Talvilor\Handling", True)
            ''' Holds the data for the counting 
            Dim Year As Integer = Today.Year
            Dim Day As Integer = Today.DayOfYear
            Dim userDaysUsed As String = Year.ToString + Day.ToString
            FinalDateTime = Coding(userDaysUsed)
            Key2.SetValue("System_Used", FinalDateTime)
            signData = ChkPoint(userDaysUsed)
            Key2.SetValue("SUR", "1953")
            Key2.Flush()
            Key2.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Function DisplayApplicationStatus(ByVal pDaysSystem_Used As Integer, ByVal pTotalDays As Integer) As String
        If pTotalDays < 0 Then
            Return "003Πρόβλημα συστήματος. Επικοινώνησε με την εταιρεία υποστήριξης."
        End If
        If pDaysSystem_Used >= pTotalDays Then
            ''' The trial term is ended and ask user to buy the license for this software
            Return "004Η περίοδος δοκιμής τελείωσε. Πρέπει να αγοράσετε την άδεια χρήσης"
        Else
            ''' trial period is not ended. Inform the user how member of days have remained
            RemainsDays1 = pTotalDays - pDaysSystem_Used
            Return "Σου απομένουν  " & (pTotalDays - pDaysSystem_Used).ToString & " ημέρες(α) για δωρεάν περίοδο δοκιμής."
        End If
    End Function

    Public Function DiffDate(ByVal OrigDay As String, ByVal OrigMonth As String, ByVal OrigYear As String) As Integer
        ' Find the Actual Day and the difference for this company's loan days
        Dim ActualNow As DateTime
        Dim OrigDate As DateTime
        ' Calculation of the difference between today's day and the days of company's scheduled loan
        Try
            ActualNow = DateTime.Now
            OrigDate = New DateTime(Convert.ToInt32(OrigYear), Convert.ToInt32(OrigMonth), Convert.ToInt32(OrigDay))
            Return (Convert.ToInt32(DateDiff(DateInterval.Day, OrigDate, ActualNow, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Function funcEncrpt_Date(ByVal mDate As String) As String
        ' Date Encrypt Function
        'funcEncrpt_Date - Output string encoded for the customer calling number
        'mDate - Input string encoded for the customer calling number
        Dim Date_Count As Integer = 0
        Dim tString As String = ""
        Try
            For Date_Count = 1 To Len(mDate)
                If Mid(Trim(mDate), Date_Count, 1) = "1" Then
                    tString = tString & ChrW(Asc(Mid(Trim(mDate), Date_Count, 1)) - 5)
                Else
                    tString = tString & ChrW(Asc(Mid(Trim(mDate), Date_Count, 1)) - 10)
                End If
            Next
            If InStr(tString, "'", CompareMethod.Binary) <> 0 Then tString = tString & "'"
        Catch ex As Exception
        End Try
        Return tString
    End Function

    Function funcDecrpt_Date(ByVal mDate As String) As String
        ' Date Decrypt Function
        'funcDecrpt_Date - Output string decoded for the customer calling number
        'mDate - Input string decoded for the customer calling number
        Dim Date_Count As Integer = 0
        Dim tString As String = ""
        Try
            For Date_Count = 1 To Len(mDate)
                If Mid(Trim(mDate), Date_Count, 1) = "," Then
                    tString = tString & ChrW(Asc(Mid(Trim(mDate), Date_Count, 1)) + 5)
                Else
                    tString = tString & ChrW(Asc(Mid(Trim(mDate), Date_Count, 1)) + 10)
                End If
            Next
        Catch ex As Exception
        End Try
        Return tString
    End Function

    Public Function ReadKeyFile(ByVal FName As String) As String
        Dim ReadByte(1100) As Byte
        Dim ConvertChr(1100) As Char
        Dim i As Integer
        Dim Errstr() As String
        Dim x1 As Char
        Dim Xsumch As Integer
        Dim XCode As String
        Dim Xnum As Integer
        Dim XVer As String
        Dim StartPos As Integer
        Dim NumCpId As Integer
        Dim NumMacId As Integer
        Dim CpuId As String
        Dim CpIdCk As String
        Dim MacId As String
        Dim MacIdCk As String
        Dim VerId As String
        Dim LastD As Date
        Dim sr As StreamReader
        Dim KeyFile As String = ""

        ReDim Errstr(5)
        Try
            sr = New StreamReader(FName)
            KeyFile = sr.ReadToEnd
        Catch es As Exception
            XVer = "003Πρόβλημα Συστήματος " & vbNewLine & es.Message & " "

            Return XVer
        End Try
        For i = 0 To ReadByte.Length - 1
            ConvertChr(i) = ChrW(CInt(ReadByte(i)))
        Next
        XCode = ""
        XCode = Mid(KeyFile, 1, 5)

        Xnum = CInt(XCode)
        Xsumch = 0
        For i = 5 To KeyFile.Length - 1
            x1 = CChar(Mid(KeyFile, i + 1, 1))
            Xsumch = Xsumch + AscW(x1)
        Next

        ' Length of the encoded volume serial
        MacId = ""
        For i = 15 To 16
            MacId = MacId + Mid(KeyFile, i, 1)
        Next i
        NumMacId = CInt(MacId)
        ' The encoded volume serial follows its length
        StartPos = 17
        VerId = ""
        For i = StartPos To StartPos + NumMacId - 1
            VerId = VerId + Mid(KeyFile, i, 1)
        Next
        'decrypt verification key
        MacIdCk = DeCoding(VerId)
        VerId = GetVolumeSerial()

        If MacIdCk <> VerId Then
            XVer = "004Δεν έχετε δικαίωμα πρόσβασης στην εφαρμογή. Πρέπει να αγοράσετε μια άδεια χρήσης."
            Return XVer
        End If

        'Taking the length of CpuId
        CpuId = ""
        For i = 105 To 106
            CpuId = CpuId + Mid(KeyFile, i, 1)
        Next
        NumCpId = CInt(CpuId)

        'taking User's CPU ID
        StartPos = 107
        VerId = ""
        For i = StartPos To StartPos + NumCpId - 1
            VerId = VerId + Mid(KeyFile, i, 1)
        Next
        'decrypt verification key
        CpIdCk = DeCoding(VerId)
        VerId = GetProcessorId()


        If CpIdCk <> VerId Then
            XVer = "004Δεν έχετε δικαίωμα πρόσβασης στην εφαρμογή. Πρέπει να αγοράσετε μια άδεια χρήσης."
            Return XVer
        End If

        'Taking the length of the licence date
        CpuId = ""
        For i = 305 To 306
            CpuId = CpuId + Mid(KeyFile, i, 1)
        Next
        NumCpId = CInt(CpuId)
        'taking the licence date
        StartPos = 307
        VerId = ""
        For i = StartPos To StartPos + NumCpId - 1
            VerId = VerId + Mid(KeyFile, i, 1)
        Next
        'decrypt verification key
        CpIdCk = DeCoding(VerId)
        W_FirstDate = CpIdCk
        LastD = Today
        If LastD.Day > CDbl(CpIdCk.Substring(0, 2)) And LastD.Month >= CDbl(CpIdCk.Substring(2, 2)) And LastD.Year > CDbl(CpIdCk.Substring(4)) Then
            ''Ok Καμία άδεια δεν είναι απεριόριστη οπότε αποφασίσαμε τα άτομα που πήραν άδεια πριν 2 η τρία χρόνια και δεν έχουν πληρώσει και τα ίδια ετήσιο τέλος αφαίρεση ή ανανέωση δεν να σταματήσουν να εγκαθιστούν. Φυσικά και εμείς δεν θέλουμε να αγγαρεύουμε κανέναν αλλά λειτουργούμε και εμείς με κέρδος για να οφελήσει και να συντελέσει στην ανανέωση του προγράμματος
            MessageBox.Show("001H άδεια εγκατάστασης νέων εκδόσεων έλειξε!!" & Chr(13) & Chr(10) & _
                            "Πρέπει να αγοράσετε νεα άδεια διάρκειας ενός έτους", "Δημιουρεία DiaxirisiLcs", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        XVer = "000"
        Return XVer
    End Function

    Public Function IsNumeric(ByVal anyString As String) As Boolean
        If anyString Is Nothing Then
            anyString = ""
        End If
        If anyString.Length > 0 Then
            Dim dummyNum As Double = New Double
            Dim dummyCulture As CultureInfo = New CultureInfo("en-US", True)
            Return Double.TryParse(anyString, NumberStyles.Any, _
                 dummyCulture.NumberFormat, dummyNum)
        Else
            Return False
        End If
    End Function

    Public Function IsDate(ByVal anyString As String) As Boolean
        If anyString Is Nothing Then
            anyString = ""
        End If
        If anyString.Length > 0 Then
            Dim dummyDate As DateTime = New DateTime()
            Return DateTime.TryParse(anyString, dummyDate)
        Else
            Return False
        End If
    End Function

    Public Enum enumObjectType
        StrType
        IntType
        DblType
    End Enum
    Public Function CheckDBNull(ByVal obj As Object, Optional ByVal ObjectType As enumObjectType = enumObjectType.StrType) As Object
        Dim strName As String
        Dim ReturnsObject As Object
        ReturnsObject = obj
        If ObjectType = [Global].enumObjectType.StrType And IsDBNull(obj) Then
            ReturnsObject = "N/A"
        ElseIf ObjectType = [Global].enumObjectType.StrType Then
            strName = ""
            strName = Replace(CType(ReturnsObject, String), "'", "!")
            ReturnsObject = strName
        ElseIf ObjectType = [Global].enumObjectType.IntType And IsDBNull(obj) Then
            ReturnsObject = 0
        ElseIf ObjectType = [Global].enumObjectType.DblType And IsDBNull(obj) Then
            ReturnsObject = 0.0
        End If
        Return ReturnsObject
    End Function

    Public Function ChkInputFields() As Integer
        Dim Fields As Integer
        Fields = 0
        If W_LName = "" Then Fields += 1
        If W_FName = "" Then Fields += 1
        If W_Hght = "" Then Fields += 1
        If W_Weight = "" Then Fields += 1
        Return Fields
    End Function
    Public Function Remove(ByVal str As String) As String
        Dim tempstr As String
        tempstr = str
        While InStr(tempstr, vbTab) > 0
            tempstr = Replace(tempstr, vbTab, " ")
        End While
        For i As Long = 0 To 31
            While InStr(tempstr, Chr(i)) > 0
                tempstr = Replace(tempstr, Chr(i), " ")
            End While
        Next
        Return tempstr
    End Function
    Public Function WritePort(ByVal Led As String)
        If PortError > 0 Then
            Return 0
        End If
        Try
            mySPort.Write(Led)
        Catch ex As Exception
            PortError += 1
            Return 0
        End Try
        Return 1
    End Function
    Public Function TestConnected() As Boolean
        If WritePort("YPin on") Then
            My.Application.DoEvents()
            Thread.Sleep(1000)
            My.Application.DoEvents()
        Else
            MessageBox.Show("1.Exit THEOPHRASTUS," & vbNewLine & "2.Connect ORGANON to PC" & vbNewLine & "3.Restart THEOPHRASTUS", "Διαχείριση Εφαρμογής", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Process.GetCurrentProcess.Kill()
            Application.Exit()
            Return False
        End If
        Return True
    End Function
End Module
