' Replaces the CabineTRACK Omega records (RenleTro.CabineTRACK.Omega): stations, daily records,
' reason codes, inspectors, tag observations and the OMEGA128 tag format. Written from their callers.
Namespace RenleTro.CabineTRACK.Omega

    ''' <summary>
    ''' An Omega128 tag: a 128-bit EPC (16 bytes) whose first two bytes are 4F 4D ("OM"); its Id is
    ''' the hex of the other 14 bytes without leading zeros, e.g. 4F4D0000000000000000000000001234 is
    ''' tag 1234.
    ''' </summary>
    Public Class OMEGA128
        Public Id As String

        Public Shared Function Parse(epc As Byte()) As OMEGA128
            If epc Is Nothing OrElse epc.Length <> 16 OrElse epc(0) <> &H4F OrElse epc(1) <> &H4D Then Return Nothing
            Dim id = BitConverter.ToString(epc, 2).Replace("-", "").TrimStart("0"c)
            Return New OMEGA128 With {.Id = If(id.Length = 0, "0", id)}
        End Function

        Public Shared Function GetTagInfo(protocol As RenleTro.RFID.ThingMagic.C1G2.TagProtocol) As OMEGA128
            Return If(protocol Is Nothing, Nothing, Parse(protocol.Epc))
        End Function

        Public Overrides Function ToString() As String
            Return Id
        End Function
    End Class

    Public Class RFIDTagHelper
        Public Shared Function GetOmega128_tag_id(tag As OMEGA128) As String
            Return If(tag Is Nothing, String.Empty, tag.Id)
        End Function
    End Class

    Public Class Station
        Public StationNum As Integer
        Public Name, Location, stn_prt As String
        Public misc_int2 As Integer
        Public remake, rework, reject As Boolean
        Public lbl_01, lbl_02, lbl_03, lbl_04, lbl_05, lbl_06, lbl_07, lbl_08, lbl_09, lbl_10, lbl_11, lbl_12 As String
        Public DisplayList_01, DisplayList_02, DisplayList_03, DisplayList_04, DisplayList_05, DisplayList_06, DisplayList_07,
               DisplayList_08, DisplayList_09, DisplayList_10, DisplayList_11, DisplayList_12, DisplayList_13, DisplayList_14,
               DisplayList_15, DisplayList_16, DisplayList_17, DisplayList_18, DisplayList_19, DisplayList_20 As String
    End Class

    ''' <summary>One production record of a cabinet part, by column.</summary>
    Public Class DailyRecord
        Public Bar_Code, ListNum, KitchenNum, LineNum, Door_Style, Profile As String
        Public Wood, Stain, Descrip, Notes, Quantity, Thck_Hght As String
        Public Wdth_Dpth, Length, Sort_Code, Cab_Nmbr, Raised_Panel_Drawers, Overlay As String
        Public Laminate_Color, PanelWidth, PanelHeight, PanelWidth2, PanelHeight2, Double_Panel_Code As String
        Public Bar_Code_LineNum, StationNum, Scan_Date, Scan_Time, Print_Precedence, AR_SQ As String
        Public Bar_Code2, visualind, f_option_01, f_option_02, f_option_03, f_option_04 As String
        Public f_option_05, f_option_06, f_option_07, f_option_08, f_option_09, f_option_10 As String
        Public f_option_11, f_option_12, f_option_13, f_option_14, f_option_15, f_option_16 As String
        Public f_option_17, f_option_18, f_option_19, f_option_20, f_option_21, f_option_22 As String
        Public f_option_23, f_note_01, f_note_02, f_note_03, f_note_04, f_note_05 As String
        Public f_note_06, item_class, cust_no, run_no, label_no, s_order As String
        Public seq, comp_type, more_options, pinner_code, char900, cart As String
        Public section, position, orphan, sub2kitchenNum, create_date, assembly As String
        Public pnltype, pnlprf, railtype, stiletype, clamp, stilelen As String
        Public cab_seq, Prod_list, div, area, c_type, cartno As String
        Public sectionno, slotno, R4upd, tag_id, user_def5 As String
    End Class

    Public Class WhyReworkRecord
        Public Why As Integer
        Public Description As String
    End Class

    Public Class InspectdrRecord
        Public id As String
        ''' <summary>Comma-separated numbers of the stations the inspector may confirm at.</summary>
        Public valid_stn As String
    End Class

    Public Class AuthenticationReply
        Public AssignedStationNumber As Integer
    End Class

    Public Enum AuthenticationFailureCodes
        None = 0
        InvalidUserName = 1
        InvalidPassword = 2
    End Enum

    ''' <summary>The user the host signed in (the REST client's user name).</summary>
    Public Class SysUser
        Public Shared id As String
    End Class

    ''' <summary>A sighting of a tag at a station, sent to the host.</summary>
    Public Class TagObservation
        Public Enum ObservationType
            Scanned
            Process
        End Enum

        Public Enum Rules
            Ignore
        End Enum

        Public Enum Tasks
            Ignore
        End Enum

        Public Time As Date
        Public TagId As String
        Public StationNum As Integer
        Public Epc As String
        Public Count1, Count2 As Integer
        Public Type As ObservationType
        Public Rule As Rules
        Public Task As Tasks
        Public UserId As String

        Public Sub New()
        End Sub

        Public Sub New(time As Date, tag As OMEGA128, stationNum As Integer, tagId As String, count1 As Integer, count2 As Integer, type As ObservationType)
            Me.Time = time
            Me.TagId = RFIDTagHelper.GetOmega128_tag_id(tag)
            Me.StationNum = stationNum
            Me.Epc = tagId
            Me.Count1 = count1
            Me.Count2 = count2
            Me.Type = type
        End Sub

        Public Shared Function CreateTagObservation(time As Date, tag As OMEGA128, stationNum As Integer, epc As String, rule As Rules, task As Tasks, type As ObservationType) As TagObservation
            Return New TagObservation(time, tag, stationNum, epc, 0, 0, type) With {.Rule = rule, .Task = task}
        End Function
    End Class

End Namespace
