' Reads one daily RFID scan record by bar code from SQL Server and exposes it as a typed object.
' Cmds.GetByBarCode runs the stored procedure uspRFID_Daily_GetByBarCode and fills a DataSet. It
' then hands the first returned DataRow to the Row constructor, which copies each column into a
' public field. Callers get Nothing when no row comes back or the query fails. The outer class
' only stores a shared connection string, while the query connects with clsStation.ConnString.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports VisibilityStation.clsStation
Imports RenleTro
Imports RenleTro.Data
Imports RenleTro.Data.UserOptions

Namespace VisibilityStation
Public Class clsRFID_Daily

    Private Const CLASS_NAME As String = "clsRFID_Daily"
    ''' <summary>
    ''' Shared by every instance, so each call to the parameterized constructor overwrites the value
    ''' that all code reading clsRFID_Daily.ConnString sees.
    ''' </summary>
    Public Shared ConnString As String = String.Empty
    '========================================================================
    Public Sub New()
        MyBase.New()
    End Sub 'New
    Public Sub New(ByVal pConnectionString As String)
        ConnString = pConnectionString
    End Sub
    '========================================================================

    '---------------------------------------------------------------------------
    Public Class Row
        ''' <summary>
        ''' Produces a record with every field empty or zero and no source row attached.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            rwRFIDDaily = Nothing

            Bar_Code = String.Empty
            ListNbr = String.Empty
            KitchenNbr = String.Empty
            LineNbr = 0
            Door_Style = String.Empty
            Wood = String.Empty
            Stain = String.Empty
            Descrip = String.Empty
            Width_Dpth = String.Empty
            Length = 0
            Cab_Nmbr = 0
            Bar_Code_LineNbr = String.Empty
            StationNbr = 0
            Scan_Date = SqlDateTime.MinValue
            Scan_Time = String.Empty
            Bar_Code2 = String.Empty
            VisualInd = String.Empty
            Finish = String.Empty
        End Sub
        ''' <summary>
        ''' Resets all fields first and then reads the columns. If reading a column throws, for
        ''' instance because the row lacks one of the named columns, the exception is swallowed.
        ''' Fields read before the failure keep their values, and the rest keep their defaults.
        ''' </summary>
        Public Sub New(ByVal rwDaily As DataRow)
            MyBase.New()
            Bar_Code = String.Empty
            ListNbr = String.Empty
            KitchenNbr = String.Empty
            LineNbr = 0
            Door_Style = String.Empty
            Wood = String.Empty
            Stain = String.Empty
            Descrip = String.Empty
            Width_Dpth = String.Empty
            Length = 0
            Cab_Nmbr = 0
            Bar_Code_LineNbr = String.Empty
            StationNbr = 0
            Scan_Date = SqlDateTime.MinValue
            Scan_Time = String.Empty
            Bar_Code2 = String.Empty
            VisualInd = String.Empty
            Finish = String.Empty
            Try
                ' Kept so the original row stays reachable through rwRFIDDaily after construction.
                rwRFIDDaily = rwDaily
                With rwDaily
                    ' Each text column passes through OptNoNullS and then CTrim2 with the same
                    ' trailing arguments. Integer, decimal and date columns use OptNoNullI,
                    ' OptNoNullC and OptNoNullDT instead.
                    Bar_Code = CTrim2(OptNoNullS(.Item("Bar_Code")), String.Empty, True)
                    ListNbr = CTrim2(OptNoNullS(.Item("ListNbr")), String.Empty, True)
                    KitchenNbr = CTrim2(OptNoNullS(.Item("KitchenNbr")), String.Empty, True)
                    LineNbr = OptNoNullI(.Item("LineNbr"))
                    Door_Style = CTrim2(OptNoNullS(.Item("Door_Style")), String.Empty, True)
                    Wood = CTrim2(OptNoNullS(.Item("Wood")), String.Empty, True)
                    Stain = CTrim2(OptNoNullS(.Item("Stain")), String.Empty, True)
                    Descrip = CTrim2(OptNoNullS(.Item("Descrip")), String.Empty, True)
                    Width_Dpth = CTrim2(OptNoNullS(.Item("Width_Dpth")), String.Empty, True)
                    Length = OptNoNullC(.Item("Length"), 0)
                    Cab_Nmbr = OptNoNullI(.Item("Cab_Nmbr"))
                    Bar_Code_LineNbr = CTrim2(OptNoNullS(.Item("Bar_Code_LineNbr")), String.Empty, True)
                    StationNbr = OptNoNullI(.Item("StationNbr"))
                    Scan_Date = OptNoNullDT(.Item("Scan_Date"), SqlDateTime.MinValue)
                    Scan_Time = CTrim2(OptNoNullS(.Item("Scan_Time")), String.Empty, True)
                    Bar_Code2 = CTrim2(OptNoNullS(.Item("Bar_Code2")), String.Empty, True)
                    VisualInd = CTrim2(OptNoNullS(.Item("VisualInd")), String.Empty, True)
                    ' Finish is not read from the row and stays empty.
                    Finish = String.Empty
                End With
            Catch ex As Exception
            End Try
        End Sub
        Public rwRFIDDaily As DataRow
        Private connMgr As SqlConnectionManager
        Public Bar_Code As String = String.Empty
        Public ListNbr As String = String.Empty
        Public KitchenNbr As String = String.Empty
        Public LineNbr As Int32 = 0
        Public Door_Style As String = String.Empty
        Public Wood As String = String.Empty
        Public Stain As String = String.Empty
        Public Descrip As String = String.Empty
        Public Width_Dpth As String = String.Empty
        Public Length As Decimal = 0
        Public Cab_Nmbr As Int32 = 0
        Public Bar_Code_LineNbr As String = String.Empty
        Public StationNbr As Int32 = 0
        ''' <summary>
        ''' Defaults to the SQL Server minimum datetime rather than DateTime.MinValue, so an unset
        ''' date still fits a SQL datetime column.
        ''' </summary>
        Public Scan_Date As DateTime = SqlDateTime.MinValue
        Public Scan_Time As String = String.Empty
        Public Bar_Code2 As String = String.Empty
        Public VisualInd As String = String.Empty
        Public Finish As String = String.Empty
    End Class
    Public Class Cmds

        ''' <summary>
        ''' Returns only the first matching row and ignores any extra rows. Nothing comes back both
        ''' when no row matches and when any step throws, because the exception is logged and
        ''' swallowed.
        ''' </summary>
        Public Function GetByBarCode(ByVal pBarCode As String) As Row
            Dim myData As DataSet = New DataSet
            Dim aRow As Row = Nothing
            Try
                Dim sqlcmd As SqlDataAdapter
                ' Connects with clsStation.ConnString rather than this class's ConnString, so that
                ' value must be set before calling. Fill opens and closes the connection itself.
                sqlcmd = New SqlDataAdapter("uspRFID_Daily_GetByBarCode", clsStation.ConnString)
                With sqlcmd
                    .SelectCommand.CommandText = "uspRFID_Daily_GetByBarCode"
                    ' Needed so the name runs as a stored procedure with @Bar_Code bound as its
                    ' parameter.
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    Dim myParam As SqlParameter = New SqlParameter("@Bar_Code", SqlDbType.Char)
                    myParam.Direction = ParameterDirection.Input
                    myParam.Value = pBarCode
                    Dim prmRow As SqlParameter = .SelectCommand.Parameters.Add(myParam)
                    .Fill(myData)
                    ' If the procedure returns no result set, Tables(0) throws. That exception
                    ' lands in the Catch block, and the method returns Nothing.
                    If (Not myData Is Nothing) AndAlso myData.Tables(0).Rows.Count > 0 Then
                        aRow = New Row(myData.Tables(0).Rows(0))
                    End If
                End With
            Catch ex As Exception
                Logger.Log(Logger.LogLevel.Error, "{0}.{1}: {2}", New Object() {CLASS_NAME, "GetByBarCode", ex.Message})
            End Try
            Return aRow
        End Function '.GetByBarCode(ByVal pBarCode as String)
    End Class '(nested)Cmds
    '---------------------------------------------------------------------------
End Class
End Namespace
