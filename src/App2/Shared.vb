' Holds the program-wide state and helpers as a VB module, whose members exist once per process
' and can be called from anywhere in the project without a qualifier. It builds and caches
' per-machine paths under CommonApplicationData, plays sound files through a native PlaySound
' call, fills DisplayItems from a Station's twenty display slots, and looks up a DailyRecord
' property by column name. CheckPassword runs a modal dialog and compares the encrypted entry with
' a stored value. DisplayItems is Nothing until FillDisplayList has run, and both record lookups
' return an empty string for an unknown name or a failure. Enums for scan mode and scan action,
' plus a small cache entry type, sit alongside.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports RenleTro.CabineTRACK
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports VisibilityStation

Namespace App2
''' <summary>
''' Square brackets let the keyword Shared serve as the module name; every field declared here is a
''' single process-wide copy shared by all callers.
''' </summary>
Module [Shared]

    ''' <summary>
    ''' No code here assigns this printer object, so it stays Nothing until other code sets it.
    ''' </summary>
    Public Printer As PrinterControl

    ''' <summary>
    ''' Status, error, last-scan and last-record text start as empty strings rather than Nothing, so
    ''' string operations on them work before their first assignment.
    ''' </summary>
    Public StatusText As String = String.Empty
    Public ErrorText As String = String.Empty
    Public LastScan As String = String.Empty
    Public LastRecord As String = String.Empty
    ''' <summary>
    ''' Nothing until FillDisplayList first runs; after that, each call clears and refills the same
    ''' list instance.
    ''' </summary>
    Public DisplayItems As ArrayList
    Public AppTitle As String = "172.16.1.99:4001"
    ''' <summary>
    ''' Nothing until assigned elsewhere, so any reader must handle the unset case.
    ''' </summary>
    Public CurrentStation As Station = Nothing
    ''' <summary>
    ''' No code here assigns this host object, so it stays Nothing until other code sets it.
    ''' </summary>
    Public Host As HostControl

#Region " GetAppInstallFolder "

    ''' <summary>
    ''' Returns CommonApplicationData\&lt;CompanyName&gt;\VisibilityStation, computed on the first
    ''' call and cached afterwards; only the path is built, and the folder itself is not created
    ''' here.
    ''' </summary>
    Public Function GetAppInstallFolder() As String
        ' A Static local keeps its value across calls for the life of the process, so the Nothing
        ' test below lets the path computation run only once.
        Static s_AppInstallFolder As String
        If (s_AppInstallFolder Is Nothing) Then
            s_AppInstallFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            ' The inner Path.Combine joins the company name and the folder first, then the outer
            ' one prefixes the common data root; for a company name X the result is
            ' <root>\X\VisibilityStation.
            s_AppInstallFolder = Path.Combine(s_AppInstallFolder, Path.Combine(My.Application.Info.CompanyName, "VisibilityStation"))
        End If
        Return s_AppInstallFolder
    End Function

#End Region

#Region "Sounds"
    ''' <summary>
    ''' Native PlaySound from coredll.dll. The string is passed as the sound name, hmod 0 means no
    ''' module resource, and flags choose how the name is read and whether the call waits.
    ''' </summary>
    Private Declare Function PlaySound Lib "coredll.dll" Alias "PlaySound" (ByVal soundName As String, _
                                                                          ByVal hmod As Int32, _
                                                                          ByVal flags As Int32) As Int32

    ''' <summary>
    ''' Plays a sound file without blocking the caller. Failure to bind to or call the native
    ''' function surfaces as an exception, which is shown in a critical message box and the debug
    ''' output and not rethrown.
    ''' </summary>
    Public Sub PlaySoundFile(ByVal fileName As String)
        Try
            ' SND_FILENAME Or SND_ASYNC is &H20000 Or 1 = &H20001, so the name is taken as a file
            ' path and the call returns while the sound is still playing.
            Dim result As Integer = PlaySound(fileName, 0, SND_FILENAME Or SND_ASYNC)
        Catch ex As Exception
            MsgBox("Error playing " & ex.Message, MsgBoxStyle.Critical)
            Debug.WriteLine(ex.Message)
        End Try
    End Sub


#End Region

#Region " GetNoteLogFile "

    ''' <summary>
    ''' Returns &lt;CommonApplicationData&gt;\&lt;CompanyName&gt;\cabineTRACK\app_data\&lt;exe
    ''' name&gt;.Notes.log, computed once and cached; for an executable named Station.exe the file
    ''' name is Station.Notes.log.
    ''' </summary>
    Public Function GetNoteLogFile() As String
        Static s_NoteLogFile As String
        If (s_NoteLogFile Is Nothing) Then
            s_NoteLogFile = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            ' GetFileNameWithoutExtension drops the .exe so the .Notes.log suffix replaces it, and
            ' the four-part inner Combine inserts a separator between each pair of parts.
            s_NoteLogFile = Path.Combine(s_NoteLogFile, Path.Combine(My.Application.Info.CompanyName, "cabineTRACK", "app_data", Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".Notes.log"))
        End If
        Return s_NoteLogFile
    End Function

#End Region

#Region " GetTagLogFile "

    ''' <summary>
    ''' Uses the same caching pattern as GetNoteLogFile; the two paths differ only in their suffix,
    ''' so both logs sit in the same folder.
    ''' </summary>
    Public Function GetTagLogFile() As String
        Static s_TagLogFile As String
        If (s_TagLogFile Is Nothing) Then
            s_TagLogFile = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            ' Same layout as GetNoteLogFile but with a ".Tags.log" suffix, for example
            ' cabineTRACK\app_data\Station.Tags.log. The path is cached after the first call.
            s_TagLogFile = Path.Combine(s_TagLogFile, Path.Combine(My.Application.Info.CompanyName, "cabineTRACK", "app_data", Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".Tags.log"))
        End If
        Return s_TagLogFile
    End Function

#End Region

#Region " Load DisplayList "
    ''' <summary>
    ''' Rebuilds DisplayItems from the station's DisplayList_01 to DisplayList_20 properties in that
    ''' order, so DisplayItems(0) holds DisplayList_01 and DisplayItems(19) holds DisplayList_20.
    ''' Any exception is logged and swallowed, and the list keeps whatever entries were added before
    ''' it.
    ''' </summary>
    Public Sub FillDisplayList(ByVal station As Station)
        Try
            ' Reusing the existing list keeps any reference other code holds to DisplayItems
            ' valid; only the first call allocates a new list.
            If DisplayItems IsNot Nothing Then
                DisplayItems.Clear()
            Else
                DisplayItems = New ArrayList
            End If
            ' A station of Nothing fails on the first member access here; the catch logs it and
            ' DisplayItems is left empty.
            With station
                ' Each slot that is Nothing is written back as String.Empty on the station itself,
                ' so this call changes the caller's object and the list never receives a Nothing
                ' entry. A slot that is already empty is reassigned unchanged.
                If String.IsNullOrEmpty(.DisplayList_01) Then .DisplayList_01 = String.Empty
                ' ArrayList.Add returns the zero-based index of the new element, 0 here; the
                ' following adds return 1, 2 and so on up to 19.
                Dim index1 As Integer = DisplayItems.Add(.DisplayList_01)

                If String.IsNullOrEmpty(.DisplayList_02) Then .DisplayList_02 = String.Empty
                DisplayItems.Add(.DisplayList_02)

                If String.IsNullOrEmpty(.DisplayList_03) Then .DisplayList_03 = String.Empty
                DisplayItems.Add(.DisplayList_03)

                If String.IsNullOrEmpty(.DisplayList_04) Then .DisplayList_04 = String.Empty
                Dim index4 As Integer = DisplayItems.Add(.DisplayList_04)

                If String.IsNullOrEmpty(.DisplayList_05) Then .DisplayList_05 = String.Empty
                Dim index5 As Integer = DisplayItems.Add(.DisplayList_05)

                If String.IsNullOrEmpty(.DisplayList_06) Then .DisplayList_06 = String.Empty
                Dim index6 As Integer = DisplayItems.Add(.DisplayList_06)

                If String.IsNullOrEmpty(.DisplayList_07) Then .DisplayList_07 = String.Empty
                Dim index7 As Integer = DisplayItems.Add(.DisplayList_07)

                If String.IsNullOrEmpty(.DisplayList_08) Then .DisplayList_08 = String.Empty
                Dim index8 As Integer = DisplayItems.Add(.DisplayList_08)

                If String.IsNullOrEmpty(.DisplayList_09) Then .DisplayList_09 = String.Empty
                Dim index9 As Integer = DisplayItems.Add(.DisplayList_09)

                If String.IsNullOrEmpty(.DisplayList_10) Then .DisplayList_10 = String.Empty
                DisplayItems.Add(.DisplayList_10)

                If String.IsNullOrEmpty(.DisplayList_11) Then .DisplayList_11 = String.Empty
                DisplayItems.Add(.DisplayList_11)

                If String.IsNullOrEmpty(.DisplayList_12) Then .DisplayList_12 = String.Empty
                DisplayItems.Add(.DisplayList_12)

                If String.IsNullOrEmpty(.DisplayList_13) Then .DisplayList_13 = String.Empty
                DisplayItems.Add(.DisplayList_13)

                If String.IsNullOrEmpty(.DisplayList_14) Then .DisplayList_14 = String.Empty
                Dim index14 As Integer = DisplayItems.Add(.DisplayList_14)

                If String.IsNullOrEmpty(.DisplayList_15) Then .DisplayList_15 = String.Empty
                Dim index15 As Integer = DisplayItems.Add(.DisplayList_15)

                If String.IsNullOrEmpty(.DisplayList_16) Then .DisplayList_16 = String.Empty
                Dim index16 As Integer = DisplayItems.Add(.DisplayList_16)

                If String.IsNullOrEmpty(.DisplayList_17) Then .DisplayList_17 = String.Empty
                Dim index17 As Integer = DisplayItems.Add(.DisplayList_17)

                If String.IsNullOrEmpty(.DisplayList_18) Then .DisplayList_18 = String.Empty
                Dim index18 As Integer = DisplayItems.Add(.DisplayList_18)

                If String.IsNullOrEmpty(.DisplayList_19) Then .DisplayList_19 = String.Empty
                Dim index19 As Integer = DisplayItems.Add(.DisplayList_19)

                If String.IsNullOrEmpty(.DisplayList_20) Then .DisplayList_20 = String.Empty
                Dim index20 As Integer = DisplayItems.Add(.DisplayList_20)
            End With

        Catch ex As Exception
            ' Only the exception message is logged, not the stack trace.
            Log.Write(LogLevel.Error, "SimulatorControl.LoadDisplayList ex: {0}", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a column name to the matching DailyRecord property and returns its value as a string.
    ''' Some names differ from the property they read: Qty reads Quantity and DoorStyle reads
    ''' Door_Style. An unmatched name leaves the initial empty string.
    ''' </summary>
    Public Function GetRecordField(ByVal columnName As String, ByVal record As DailyRecord) As String
        Dim result As String = String.Empty

        ' A columnName of Nothing makes Trim throw, and so does a record of Nothing on any matched
        ' case; both are logged and give the empty string.
        Try
            With record
                ' Trimming first means " Wood " matches Wood. Select Case tests the cases from top
                ' to bottom and stops at the first match; each name appears only once, so the
                ' order does not change the result.
                Select Case columnName.Trim()
                    ' A matched property that yields Nothing is returned as Nothing, not as the
                    ' empty string.
                    Case "BAR_CODE" : result = .Bar_Code
                    Case "ListNum" : result = .ListNum

                    Case "KitchenNum" : result = .KitchenNum
                    Case "LineNum" : result = .LineNum
                    Case "DoorStyle" : result = .Door_Style
                    Case "Profile" : result = .Profile
                    Case "Wood" : result = .Wood

                    Case "Stain" : result = .Stain
                    Case "Descrip" : result = .Descrip
                    Case "Notes" : result = .Notes
                    Case "Qty" : result = .Quantity
                    Case "Thck_Hght" : result = .Thck_Hght

                    Case "Wdth_Dpth" : result = .Wdth_Dpth
                    Case "Length" : result = .Length
                    Case "Sort_Code" : result = .Sort_Code
                    Case "Cab_Nmbr" : result = .Cab_Nmbr
                    Case "Raised_Panel_Drawers" : result = .Raised_Panel_Drawers

                    Case "Overlay" : result = .Overlay
                    Case "Laminate_Color" : result = .Laminate_Color
                    Case "PanelWidth" : result = .PanelWidth
                    Case "PanelHeight" : result = .PanelHeight
                    Case "PanelWidth2" : result = .PanelWidth2

                    Case "PanelHeight2" : result = .PanelHeight2
                    Case "Double_Panel_Code" : result = .Double_Panel_Code
                    Case "Bar_Code_LineNum" : result = .Bar_Code_LineNum
                    Case "StationNum" : result = .StationNum
                    Case "Scan_Date" : result = .Scan_Date

                    Case "Scan_Time" : result = .Scan_Time
                    Case "Print_Precedence" : result = .Print_Precedence
                    Case "AR_SQ" : result = .AR_SQ
                    Case "Bar_Code2" : result = .Bar_Code2
                    Case "visualind" : result = .visualind

                    ' f_option_01 to f_option_23 and f_note_01 to f_note_06 each map to the
                    ' property of the same name.
                    Case "f_option_01" : result = .f_option_01
                    Case "f_option_02" : result = .f_option_02
                    Case "f_option_03" : result = .f_option_03
                    Case "f_option_04" : result = .f_option_04
                    Case "f_option_05" : result = .f_option_05

                    Case "f_option_06" : result = .f_option_06
                    Case "f_option_07" : result = .f_option_07
                    Case "f_option_08" : result = .f_option_08
                    Case "f_option_09" : result = .f_option_09
                    Case "f_option_10" : result = .f_option_10

                    Case "f_option_11" : result = .f_option_11
                    Case "f_option_12" : result = .f_option_12
                    Case "f_option_13" : result = .f_option_13
                    Case "f_option_14" : result = .f_option_14
                    Case "f_option_15" : result = .f_option_15

                    Case "f_option_16" : result = .f_option_16
                    Case "f_option_17" : result = .f_option_17
                    Case "f_option_18" : result = .f_option_18
                    Case "f_option_19" : result = .f_option_19
                    Case "f_option_20" : result = .f_option_20

                    Case "f_option_21" : result = .f_option_21
                    Case "f_option_22" : result = .f_option_22
                    Case "f_option_23" : result = .f_option_23

                    Case "f_note_01" : result = .f_note_01
                    Case "f_note_02" : result = .f_note_02
                    Case "f_note_03" : result = .f_note_03
                    Case "f_note_04" : result = .f_note_04
                    Case "f_note_05" : result = .f_note_05

                    Case "f_note_06" : result = .f_note_06
                    Case "item_class" : result = .item_class
                    Case "cust_no" : result = .cust_no
                    Case "run_no" : result = .run_no
                    Case "label_no" : result = .label_no

                    Case "s_order" : result = .s_order
                    Case "seq" : result = .seq
                    Case "comp_type" : result = .comp_type
                    Case "more_options" : result = .more_options
                    Case "pinner_code" : result = .pinner_code

                    Case "char900" : result = .char900
                    Case "cart" : result = .cart
                    Case "section" : result = .section
                    Case "position" : result = .position
                    Case "orphan" : result = .orphan

                    Case "sub2kitchenNum" : result = .sub2kitchenNum
                    Case "create_date" : result = .create_date
                    Case "assembly" : result = .assembly
                    Case "pnltype" : result = .pnltype
                    Case "pnlprf" : result = .pnlprf

                    Case "railtype" : result = .railtype
                    Case "stiletype" : result = .stiletype
                    Case "clamp" : result = .clamp
                    Case "stilelen" : result = .stilelen
                    Case "cab_seq" : result = .cab_seq

                    Case "Prod_list" : result = .Prod_list
                    Case "div" : result = .div
                    Case "area" : result = .area
                    Case "c_type" : result = .c_type
                    Case "cartno" : result = .cartno
                    Case "sectionno" : result = .sectionno
                    Case "slotno" : result = .slotno
                    Case "R4upd" : result = .R4upd
                    Case "tag_id" : result = .tag_id
                End Select

            End With
        Catch ex As Exception
            ' The whole exception object is logged, and the function still returns normally with
            ' the current value of result.
            Log.Error("GetColText: {0}", ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Performs the same name-to-property lookup as GetRecordField and also writes debug log lines.
    ''' The two tables are separate copies, so a column added to one stays unknown to the other.
    ''' </summary>
    Public Function ReadRecordField(ByVal columnName As String, ByVal record As DailyRecord) As String
        Dim result As String = String.Empty
        Try
            ' The name is logged before trimming, so surrounding spaces show in the log, and a
            ' Nothing name is logged before Trim throws below.
            Log.Debug("colName: {0}", columnName)
            With record
                Select Case columnName.Trim()
                    Case "BAR_CODE" : result = .Bar_Code
                    Case "ListNum" : result = .ListNum
                        ' This line belongs to the ListNum case, because a Case body runs until
                        ' the next Case; it logs the value read for that column only.
                        Log.Debug("ListNum: {0}", result)
                    Case "KitchenNum" : result = .KitchenNum
                    Case "LineNum" : result = .LineNum
                    Case "DoorStyle" : result = .Door_Style
                    Case "Profile" : result = .Profile
                    Case "Wood" : result = .Wood

                    Case "Stain" : result = .Stain
                    Case "Descrip" : result = .Descrip
                    Case "Notes" : result = .Notes
                    Case "Qty" : result = .Quantity
                    Case "Thck_Hght" : result = .Thck_Hght

                    Case "Wdth_Dpth" : result = .Wdth_Dpth
                    Case "Length" : result = .Length
                    Case "Sort_Code" : result = .Sort_Code
                    Case "Cab_Nmbr" : result = .Cab_Nmbr
                    Case "Raised_Panel_Drawers" : result = .Raised_Panel_Drawers

                    Case "Overlay" : result = .Overlay
                    Case "Laminate_Color" : result = .Laminate_Color
                    Case "PanelWidth" : result = .PanelWidth
                    Case "PanelHeight" : result = .PanelHeight
                    Case "PanelWidth2" : result = .PanelWidth2

                    Case "PanelHeight2" : result = .PanelHeight2
                    Case "Double_Panel_Code" : result = .Double_Panel_Code
                    Case "Bar_Code_LineNum" : result = .Bar_Code_LineNum
                    Case "StationNum" : result = .StationNum
                    Case "Scan_Date" : result = .Scan_Date

                    Case "Scan_Time" : result = .Scan_Time
                    Case "Print_Precedence" : result = .Print_Precedence
                    Case "AR_SQ" : result = .AR_SQ
                    Case "Bar_Code2" : result = .Bar_Code2
                    Case "visualind" : result = .visualind

                    Case "f_option_01" : result = .f_option_01
                    Case "f_option_02" : result = .f_option_02
                    Case "f_option_03" : result = .f_option_03
                    Case "f_option_04" : result = .f_option_04
                    Case "f_option_05" : result = .f_option_05

                    Case "f_option_06" : result = .f_option_06
                    Case "f_option_07" : result = .f_option_07
                    Case "f_option_08" : result = .f_option_08
                    Case "f_option_09" : result = .f_option_09
                    Case "f_option_10" : result = .f_option_10

                    Case "f_option_11" : result = .f_option_11
                    Case "f_option_12" : result = .f_option_12
                    Case "f_option_13" : result = .f_option_13
                    Case "f_option_14" : result = .f_option_14
                    Case "f_option_15" : result = .f_option_15

                    Case "f_option_16" : result = .f_option_16
                    Case "f_option_17" : result = .f_option_17
                    Case "f_option_18" : result = .f_option_18
                    Case "f_option_19" : result = .f_option_19
                    Case "f_option_20" : result = .f_option_20

                    Case "f_option_21" : result = .f_option_21
                    Case "f_option_22" : result = .f_option_22
                    Case "f_option_23" : result = .f_option_23

                    Case "f_note_01" : result = .f_note_01
                    Case "f_note_02" : result = .f_note_02
                    Case "f_note_03" : result = .f_note_03
                    Case "f_note_04" : result = .f_note_04
                    Case "f_note_05" : result = .f_note_05

                    Case "f_note_06" : result = .f_note_06
                    Case "item_class" : result = .item_class
                    Case "cust_no" : result = .cust_no
                    Case "run_no" : result = .run_no
                    Case "label_no" : result = .label_no

                    Case "s_order" : result = .s_order
                    Case "seq" : result = .seq
                    Case "comp_type" : result = .comp_type
                    Case "more_options" : result = .more_options
                    Case "pinner_code" : result = .pinner_code

                    Case "char900" : result = .char900
                    Case "cart" : result = .cart
                    Case "section" : result = .section
                    Case "position" : result = .position
                    Case "orphan" : result = .orphan

                    Case "sub2kitchenNum" : result = .sub2kitchenNum
                    Case "create_date" : result = .create_date
                    Case "assembly" : result = .assembly
                    Case "pnltype" : result = .pnltype
                    Case "pnlprf" : result = .pnlprf

                    Case "railtype" : result = .railtype
                    Case "stiletype" : result = .stiletype
                    Case "clamp" : result = .clamp
                    Case "stilelen" : result = .stilelen
                    Case "cab_seq" : result = .cab_seq

                    Case "Prod_list" : result = .Prod_list
                    Case "div" : result = .div
                    Case "area" : result = .area
                    Case "c_type" : result = .c_type
                    Case "cartno" : result = .cartno
                    Case "sectionno" : result = .sectionno
                    Case "slotno" : result = .slotno
                    Case "R4upd" : result = .R4upd
                    Case "tag_id" : result = .tag_id
                End Select

            End With
        Catch ex As Exception
            ' The log text is the same as in GetRecordField, so the entry alone does not show
            ' which of the two functions failed.
            Log.Error("GetColText: {0}", ex)
        End Try
        Return result
    End Function


#End Region

#Region " Enter Password "

    ''' <summary>
    ''' Returns True only when the dialog closes with OK and the entered text, encrypted as the stored
    ''' password is, equals expectedPassword. Cancel, a mismatch or any exception gives False. String.Compare is
    ''' case-sensitive and treats two Nothing values as equal. The Using block disposes the form on
    ''' every path.
    ''' </summary>
    Public Function CheckPassword(ByVal expectedPassword As String) As Boolean
        Dim isValid As Boolean = False
        Try
            Using passwordForm As New frmEnterPassword()
                If passwordForm.ShowDialog() = DialogResult.OK Then
                    Dim password As String = passwordForm.Password
                    ' expectedPassword must already be in encrypted form; the typed text is
                    ' encrypted here and is never compared as plain text.
                    If String.Compare(Encryption.Encrypt(password), expectedPassword) = 0 Then
                        isValid = True
                    Else
                        ' Only a mismatch shows this warning; closing the dialog any other way
                        ' returns False without a message.
                        MessageBox.Show("Incorrect Password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End Using
        Catch ex As Exception
            Log.[Error]("ShowPasswordEntry: error: {0}", ex)
        End Try
        Return isValid
    End Function

#End Region

    ''' <summary>
    ''' Without explicit values the members are numbered from zero: Unset is 0, Primary 1 and
    ''' Secondary 2, so a ScanMode variable that was never assigned reads as Unset.
    ''' </summary>
    Public Enum ScanMode
        Unset
        Primary
        Secondary
    End Enum

#Region ""
    ''' <summary>
    ''' Explicit values fix each action's number; None is 0, which is also the default value of an
    ''' unassigned ScanAction.
    ''' </summary>
    Public Enum ScanAction
        None = 0
        RegularScan = 1
        GetAssociated = 2
        Remake = 3
        Rework = 4
        Reject = 5
    End Enum

    ''' <summary>
    ''' Process-wide current action, which stays None until code sets it.
    ''' </summary>
    Public CurrentAction As ScanAction = ScanAction.None
    ''' <summary>
    ''' CInt(ScanAction.None) is 0, so the retry counter starts at zero.
    ''' </summary>
    Public RetryCount As Int32 = CInt(ScanAction.None)

    ''' <summary>
    ''' Flag bits for PlaySound's flags argument, combined with Or. SND_SYNC is 0, so passing it is
    ''' the same as passing no timing flag.
    ''' </summary>
    Private Const SND_SYNC As Int32 = 0
    Private Const SND_ASYNC As Int32 = 1
    Private Const SND_FILENAME As Int32 = &H20000
    Private Const SND_NODEFAULT As Int32 = &H2
    Private Const SND_LOOP As Int32 = &H8
    Private Const SND_MEMORY As Int32 = &H4

#End Region

#Region " Types "
    Public NotInheritable Class EntryCache

        ''' <summary>
        ''' A single KeyValuePair, which is a structure holding one key and one CacheEntry; by
        ''' default both its Key and its Value are Nothing.
        ''' </summary>
        Public Entries As KeyValuePair(Of String, CacheEntry)

        ''' <summary>
        ''' Holds one OMEGA128 value under a string key, together with its creation and expiry
        ''' times; the properties allow all four to be changed after construction.
        ''' </summary>
        Public NotInheritable Class CacheEntry

            Private m_key As String
            Private m_value As OMEGA128
            Private m_created, m_expires As DateTime
            Private m_isSliding As Boolean
            ''' <summary>
            ''' 1000 * 60 * 60 = 3,600,000, which fits in an Integer.
            ''' </summary>
            Private Const OneHourMilliseconds As Integer = 1000 * 60 * 60
            ''' <summary>
            ''' Stores the arguments as given, with no check that expiresOn falls after createdOn.
            ''' m_isSliding is not set here and keeps the Boolean default of False.
            ''' </summary>
            Public Sub New(ByVal entryKey As String, ByVal entryValue As OMEGA128, ByVal createdOn As DateTime, ByVal expiresOn As DateTime)
                m_key = entryKey
                m_value = entryValue
                m_created = createdOn
                m_expires = expiresOn
            End Sub

            Public Property Key() As String
                Get
                    Return m_key
                End Get
                Set(ByVal value As String)
                    m_key = value
                End Set
            End Property

            Public Property Value() As OMEGA128
                Get
                    Return m_value
                End Get
                Set(ByVal value As OMEGA128)
                    m_value = value
                End Set
            End Property

            Public Property Created() As DateTime
                Get
                    Return m_created
                End Get
                Set(ByVal value As DateTime)
                    m_created = value
                End Set
            End Property

            Public Property Expires() As DateTime
                Get
                    Return m_expires
                End Get
                Set(ByVal value As DateTime)
                    m_expires = value
                End Set
            End Property

            ''' <summary>
            ''' Read-only from outside; it returns m_isSliding, which only code inside this class
            ''' can change.
            ''' </summary>
            Public ReadOnly Property IsSliding() As Boolean
                Get
                    Return m_isSliding
                End Get
            End Property

        End Class

    End Class

#End Region

End Module
End Namespace
