' Reads one station record from SQL Server through a stored procedure and turns it into an object
' with typed fields. A caller first sets the shared connection string, either through the
' clsStation constructor that takes a string or by assigning ConnString. It then calls
' Cmds.GetByStationNbr, which fills a DataSet and passes the first row to the Row constructor.
' That constructor copies and trims each column, then collects the twenty display-list strings
' into an ordered ArrayList. Errors at each stage are written through liLogger, and the lookup
' returns Nothing instead of raising them.
Option Strict On
Imports RenleTro
Imports RenleTro.Data
Imports System.Data.SqlClient

Namespace VisibilityStation
''' <summary>
''' Instances of clsStation carry no data of their own; the constructors only set the shared
''' connection string that Cmds reads.
''' </summary>
Public Class clsStation

    ''' <summary>
    ''' Used as the source name in every liLogger.Log call in this file, including those in the
    ''' nested Row and Cmds classes.
    ''' </summary>
    Private Const CLASS_NAME As String = "clsStation"

#Region " Shared Methods & Properties "
    ''' <summary>
    ''' Shared across every instance and read directly by Cmds.GetByStationNbr, so it must hold a
    ''' usable connection string before any lookup runs.
    ''' </summary>
    Public Shared ConnString As String = String.Empty
#End Region
    ''' <summary>
    ''' Leaves ConnString unchanged, so an earlier value, or the empty default, stays in force.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' This is for selecting and display data for specific terminals running barcode data-collection applications.
    ''' </summary>
    Public Sub New(ByVal pConnectionString As String)
        ' Assigning a shared field here affects all callers: after New clsStation("A") and then
        ' New clsStation("B"), every later lookup uses "B".
        ConnString = pConnectionString
    End Sub

#Region " Property Objects "
    ''' <summary>
    ''' Field initializers are the values a Row keeps when it is built with the parameterless
    ''' constructor, or when the DataRow constructor does not set that field.
    ''' </summary>
    Public Class Row
        ''' <summary>
        ''' Replaced by the stLine column in the DataRow constructor; a Row made with New() keeps
        ''' 220.
        ''' </summary>
        Public StationNum As Integer = 220
        Public Name As String = System.String.Empty
        ''' <summary>
        ''' The DataRow constructor converts stActive at runtime, so a database value outside the
        ''' UShort range of 0 to 65535 throws there.
        ''' </summary>
        Public Active As UShort = FALSE_BYTE
        Public ToHistory As Boolean = DFLT_BOOL
        Public Misc_log1 As Boolean = DFLT_BOOL
        Public Misc_log2 As Boolean = DFLT_BOOL
        Public Misc_char1 As String = System.String.Empty
        Public Misc_char2 As String = System.String.Empty
        ''' <summary>
        ''' Misc_int1, Misc_char1 and Misc_char2 are not read from any column, so every Row keeps
        ''' their initial values.
        ''' </summary>
        Public Misc_int1 As Integer = 240
        Public Misc_int2 As Integer = 244
        Public Warehouse As String = System.String.Empty
        Public Location As String = System.String.Empty
        Public DisplayList_01 As String = System.String.Empty
        Public DisplayList_02 As String = System.String.Empty
        Public DisplayList_03 As String = System.String.Empty
        Public DisplayList_04 As String = System.String.Empty
        Public DisplayList_05 As String = System.String.Empty
        Public DisplayList_06 As String = System.String.Empty
        Public DisplayList_07 As String = System.String.Empty
        Public DisplayList_08 As String = System.String.Empty
        Public DisplayList_09 As String = System.String.Empty
        Public DisplayList_10 As String = System.String.Empty
        Public DisplayList_11 As String = System.String.Empty
        Public DisplayList_12 As String = System.String.Empty
        Public DisplayList_13 As String = System.String.Empty
        Public DisplayList_14 As String = System.String.Empty
        Public DisplayList_15 As String = System.String.Empty
        Public DisplayList_16 As String = System.String.Empty
        Public DisplayList_17 As String = System.String.Empty
        Public DisplayList_18 As String = System.String.Empty
        Public DisplayList_19 As String = System.String.Empty
        Public DisplayList_20 As String = System.String.Empty
        Public WaitMsg As String = System.String.Empty
        Public CreateBy As String = System.String.Empty
        Public CreateDate As Date = DFLT_DATE
        Public CreateTime As Integer = 248
        Public ModifyBy As String = System.String.Empty
        Public ModifyDate As Date = DFLT_DATE
        Public ModifyTime As Integer = 252
        Public Remake As Boolean = DFLT_BOOL
        Public Rework As Boolean = DFLT_BOOL
        Public Associate As Boolean = DFLT_BOOL
        Public Char900 As Char = DFLT_CHR
        Public Barcode As String = System.String.Empty
        Public Reject As Boolean = DFLT_BOOL
        Public Misc_log3 As Boolean = DFLT_BOOL
        Public stn_prt As String = System.String.Empty

        Private _dbConn As SqlConnectionManager
        ''' <summary>
        ''' Stays Nothing for a Row made with the parameterless constructor, because only the
        ''' DataRow constructor calls BuildDisplayList.
        ''' </summary>
        Public alDisplayList As System.Collections.ArrayList

        ''' <summary>
        ''' Sets no fields, so all defaults above remain and alDisplayList is Nothing.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Maps one result row onto the fields. A null or missing column makes its cast throw, and
        ''' that exception is logged and thrown again, so no partly filled Row reaches a caller.
        ''' </summary>
        Public Sub New(ByVal rwStation As System.Data.DataRow)
            Try
                With rwStation
                    ' stLine is the same key that GetByStationNbr passes as @stLine.
                    Me.StationNum = CType(.Item("stLine"), Integer)

                    ' TrimEnd drops trailing padding such as the spaces that fixed-width character
                    ' columns add, so display and comparisons see only the stored text.
                    Me.Name = CType(.Item("stName"), String).TrimEnd()
                    Me.Active = CType(.Item("stActive"), UShort)

                    Me.ToHistory = CType(.Item("stToHist"), Boolean)
                    Me.Misc_log1 = CType(.Item("stLog1"), Boolean)
                    Me.Misc_log2 = CType(.Item("stLog2"), Boolean)
                    Me.Misc_log3 = CType(.Item("stLog3"), Boolean)
                    ' Only stInt2 is read; the first miscellaneous integer keeps its initial
                    ' value.
                    Me.Misc_int2 = CType(.Item("stInt2"), Integer)

                    Me.Warehouse = CType(.Item("stWarehse"), String).TrimEnd()
                    Me.Location = CType(.Item("stLocation"), String).TrimEnd()

                    Me.DisplayList_01 = CType(.Item("stDispList_01"), String).TrimEnd()
                    Me.DisplayList_02 = CType(.Item("stDispList_02"), String).TrimEnd()
                    Me.DisplayList_03 = CType(.Item("stDispList_03"), String).TrimEnd()
                    Me.DisplayList_04 = CType(.Item("stDispList_04"), String).TrimEnd()
                    Me.DisplayList_05 = CType(.Item("stDispList_05"), String).TrimEnd()
                    Me.DisplayList_06 = CType(.Item("stDispList_06"), String).TrimEnd()
                    Me.DisplayList_07 = CType(.Item("stDispList_07"), String).TrimEnd()
                    Me.DisplayList_08 = CType(.Item("stDispList_08"), String).TrimEnd()
                    Me.DisplayList_09 = CType(.Item("stDispList_09"), String).TrimEnd()
                    Me.DisplayList_10 = CType(.Item("stDispList_10"), String).TrimEnd()
                    Me.DisplayList_11 = CType(.Item("stDispList_11"), String).TrimEnd()
                    Me.DisplayList_12 = CType(.Item("stDispList_12"), String).TrimEnd()
                    Me.DisplayList_13 = CType(.Item("stDispList_13"), String).TrimEnd()
                    Me.DisplayList_14 = CType(.Item("stDispList_14"), String).TrimEnd()
                    Me.DisplayList_15 = CType(.Item("stDispList_15"), String).TrimEnd()
                    Me.DisplayList_16 = CType(.Item("stDispList_16"), String).TrimEnd()
                    Me.DisplayList_17 = CType(.Item("stDispList_17"), String).TrimEnd()
                    Me.DisplayList_18 = CType(.Item("stDispList_18"), String).TrimEnd()
                    Me.DisplayList_19 = CType(.Item("stDispList_19"), String).TrimEnd()
                    Me.DisplayList_20 = CType(.Item("stDispList_20"), String).TrimEnd()

                    Me.WaitMsg = CType(.Item("stWaitMsg"), String).TrimEnd()
                    Me.CreateBy = CType(.Item("stCreateBy"), String).TrimEnd()
                    Me.CreateDate = CType(.Item("stCreateDate"), Date)
                    Me.CreateTime = CType(.Item("stCreateTime"), Integer)
                    Me.ModifyBy = CType(.Item("stModifyBy"), String).TrimEnd()
                    Me.ModifyDate = CType(.Item("stModifyDate"), Date)
                    Me.ModifyTime = CType(.Item("stModifyTime"), Integer)
                    Me.Remake = CType(.Item("stRemake"), Boolean)

                    Me.Rework = CType(.Item("stRework"), Boolean)
                    Me.Associate = CType(.Item("stAssociate"), Boolean)
                    ' The column is read as a String and then converted to Char, which keeps only
                    ' its first character, so "AB" gives "A".
                    Me.Char900 = CType(CType(.Item("stChar900"), String), Char)

                    Me.Barcode = CType(.Item("stBarcode"), String).TrimEnd()
                    Me.Reject = CType(.Item("stReject"), Boolean)
                    Me.stn_prt = CType(.Item("stn_prt"), String).TrimEnd()
                End With

                ' Now build data for the Display List (dispList) array list from db data
                Me.BuildDisplayList()
            Catch ex As System.Exception
                ' The error is logged and raised again, so a bad row is never passed on as valid.
                liLogger.Log(Logger.LogLevel.ERROR, _
                             CLASS_NAME, _
                             "SYSTEM DATA RETRIEVED FROM CABINETTRACK:", _
                             "Exception occurred while creating clsStation.Row instance.", _
                             liEformat.FormatException(ex))
                ' A bare Throw raises the same exception again with its original stack trace,
                ' after the log entry is written.
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' Fills alDisplayList from DisplayList_01 to DisplayList_20 in their numeric order, so a
        ''' list index matches the item number less one.
        ''' </summary>
        Private Sub BuildDisplayList()
            ' Failures inside this method are logged and not raised again, so the Row constructor
            ' still finishes with whatever the list holds at that point.
            Try
                If Not (Me.alDisplayList Is Nothing) Then
                    With Me.alDisplayList
                        .Clear()
                    End With
                    Exit Sub
                Else
                    ' When called from the DataRow constructor the list is still Nothing, so this
                    ' branch creates it and the twenty Add calls below fill it.
                    Me.alDisplayList = New System.Collections.ArrayList()
                End If

                ' Now add contents of the display list items...
                If liString.IsEmpty(Me.DisplayList_01) Then Me.DisplayList_01 = String.Empty
                Me.alDisplayList.Add(Me.DisplayList_01)
                If liString.IsEmpty(Me.DisplayList_02) Then Me.DisplayList_02 = String.Empty
                ' ArrayList.Add returns the index of the new entry, so this variable gets 1. The
                ' numbers in the idx names do not follow the item numbers: idx_03 below gets 4.
                Dim idx_01 As Integer = Me.alDisplayList.Add(Me.DisplayList_02)
                If liString.IsEmpty(Me.DisplayList_03) Then Me.DisplayList_03 = String.Empty
                Dim idx_02 As Integer = Me.alDisplayList.Add(Me.DisplayList_03)
                If liString.IsEmpty(Me.DisplayList_04) Then Me.DisplayList_04 = String.Empty
                Me.alDisplayList.Add(Me.DisplayList_04)
                If liString.IsEmpty(Me.DisplayList_05) Then Me.DisplayList_05 = String.Empty
                Dim idx_03 As Integer = Me.alDisplayList.Add(Me.DisplayList_05)
                If liString.IsEmpty(Me.DisplayList_06) Then Me.DisplayList_06 = String.Empty
                Dim idx_04 As Integer = Me.alDisplayList.Add(Me.DisplayList_06)
                If liString.IsEmpty(Me.DisplayList_07) Then Me.DisplayList_07 = String.Empty
                Me.alDisplayList.Add(Me.DisplayList_07)
                If liString.IsEmpty(Me.DisplayList_08) Then Me.DisplayList_08 = String.Empty
                Dim idx_05 As Integer = Me.alDisplayList.Add(Me.DisplayList_08)
                If liString.IsEmpty(Me.DisplayList_09) Then Me.DisplayList_09 = String.Empty
                Dim idx_06 As Integer = Me.alDisplayList.Add(Me.DisplayList_09)
                If liString.IsEmpty(Me.DisplayList_10) Then Me.DisplayList_10 = String.Empty
                Dim idx_07 As Integer = Me.alDisplayList.Add(Me.DisplayList_10)
                If liString.IsEmpty(Me.DisplayList_11) Then Me.DisplayList_11 = String.Empty
                Dim idx_08 As Integer = Me.alDisplayList.Add(Me.DisplayList_11)
                If liString.IsEmpty(Me.DisplayList_12) Then Me.DisplayList_12 = String.Empty
                Dim idx_09 As Integer = Me.alDisplayList.Add(Me.DisplayList_12)
                If liString.IsEmpty(Me.DisplayList_13) Then Me.DisplayList_13 = String.Empty
                Dim idx_10 As Integer = Me.alDisplayList.Add(Me.DisplayList_13)
                If liString.IsEmpty(Me.DisplayList_14) Then Me.DisplayList_14 = String.Empty
                Dim idx_11 As Integer = Me.alDisplayList.Add(Me.DisplayList_14)
                If liString.IsEmpty(Me.DisplayList_15) Then Me.DisplayList_15 = String.Empty
                Dim idx_12 As Integer = Me.alDisplayList.Add(Me.DisplayList_15)
                If liString.IsEmpty(Me.DisplayList_16) Then Me.DisplayList_16 = String.Empty
                Me.alDisplayList.Add(Me.DisplayList_16)
                If liString.IsEmpty(Me.DisplayList_17) Then Me.DisplayList_17 = String.Empty
                Me.alDisplayList.Add(Me.DisplayList_17)
                If liString.IsEmpty(Me.DisplayList_18) Then Me.DisplayList_18 = String.Empty
                Me.alDisplayList.Add(Me.DisplayList_18)
                If liString.IsEmpty(Me.DisplayList_19) Then Me.DisplayList_19 = String.Empty
                Dim idx_13 As Integer = Me.alDisplayList.Add(Me.DisplayList_19)

                If liString.IsEmpty(Me.DisplayList_20) Then Me.DisplayList_20 = String.Empty
                Dim idx_14 As Integer = Me.alDisplayList.Add(Me.DisplayList_20)

                ' * * * * * THIS PROCESS IS COMPLETE! * * * * *

            Catch ex As System.Exception
                liLogger.Log(Logger.LogLevel.ERROR, _
                             CLASS_NAME, _
                             "SYSTEM DATA RETRIEVED FROM CABINETTRACK:", _
                             "Exception occurred while attempting to build System Data Display from clsStation.Row data...", _
                             liEformat.FormatException(ex))
            End Try
        End Sub
    End Class
#End Region
#Region " Public API "
    ''' <summary>
    ''' Has no fields of its own; it reaches the outer class's shared ConnString and private
    ''' CLASS_NAME because it is nested in clsStation.
    ''' </summary>
    Public Class Cmds

        ''' <summary>
        ''' Selects a Station Row object for Visibility Data collection app display purposes from the Station
        ''' database based on the Station Number (primary key) provided.
        ''' </summary>
        ''' <param name="pStationNbr">The station number (line) for which Visibility app data collection data is retrieved.</param>
        ''' <returns>Returns a CabineTRACK barcode data-collection app related Row object with displayed instructions, or
        ''' null (nothing) if not found.</returns>
        Public Function GetByStationNbr(ByVal pStationNbr As Integer) As clsStation.Row
            ' The name "STATION" only labels the DataSet; the result table is still reached as
            ' Tables(0).
            Dim ds As New DataSet("STATION")
            Dim rtnStation As clsStation.Row = Nothing

            Try
                Dim parm As SqlParameter
                ' Built from a connection string, the adapter makes its own SqlConnection, and
                ' Fill opens and closes that connection itself.
                Dim sqlDa As New SqlDataAdapter("st_select_BY_STATION_FIXED", ConnString)
                sqlDa.SelectCommand.CommandText = "st_select_BY_STATION_FIXED"
                ' StoredProcedure makes the command text run as a procedure name rather than as an
                ' SQL statement.
                sqlDa.SelectCommand.CommandType = CommandType.StoredProcedure

                parm = New SqlParameter("@stLine", SqlDbType.Int)
                ' As InputOutput the procedure may write back to @stLine, but its value is not
                ' read after Fill.
                parm.Direction = ParameterDirection.InputOutput
                parm.Value = pStationNbr
                Dim addedParm As SqlParameter = sqlDa.SelectCommand.Parameters.Add(parm)

                ' Fill the DataSet with the results of the Select statement 
                sqlDa.Fill(ds)

                ' See if the data set actually got anything
                If Not (ds Is Nothing) Then
                    ' If the procedure returns no result set, Tables(0) throws; the Catch below
                    ' logs that, and the method returns Nothing. Only the first row is used, so
                    ' any further rows are ignored.
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' The Row constructor raises again on any bad column, and the Catch below
                        ' takes that exception, leaving rtnStation as Nothing.
                        rtnStation = New clsStation.Row(ds.Tables(0).Rows(0))
                    End If
                End If

            Catch ex As System.Exception
                ' The exception is logged and not raised again, so callers must check the result
                ' for Nothing instead of catching errors.
                liLogger.Log(Logger.LogLevel.ERROR, _
                             CLASS_NAME, _
                             "SYSTEM DATA RETRIEVED FROM CABINETTRACK:", _
                             "Exception occurred while attempting to retrieve Station Row by Station Number...", _
                             liEformat.FormatException(ex))
            End Try

            ' This is Nothing when no row matched, when the query failed or when the row had
            ' unreadable columns.
            Return rtnStation

        End Function

    End Class
#End Region
End Class
End Namespace
