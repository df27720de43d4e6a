Imports System.IO
Imports RenleTro.Logger

Public Class DataRowTests

    ''' <summary>
    ''' Builds a one-row table whose column types come from the sample values. Keys and Values
    ''' enumerate in the same order, so each value lands in its own column. item13 fills
    ''' stDispList_13, and dropColumn removes one column to build the missing-column case.
    ''' </summary>
    Private Shared Function StationRow(item13 As String, Optional dropColumn As String = Nothing) As DataRow
        Dim table As New DataTable()
        Dim values As New Dictionary(Of String, Object) From {
            {"stLine", 7}, {"stName", "Assembly  "}, {"stActive", 1}, {"stToHist", True}, {"stLog1", False},
            {"stLog2", False}, {"stLog3", False}, {"stInt2", 3}, {"stWarehse", "W1"}, {"stLocation", "L1 "}}
        For i = 1 To 20
            ' The {0:00} format pads to two digits, so i = 3 gives stDispList_03.
            values.Add(String.Format("stDispList_{0:00}", i), If(i = 13, item13, "Col" & i))
        Next
        For Each pair In New Dictionary(Of String, Object) From {
                {"stWaitMsg", ""}, {"stCreateBy", "me"}, {"stCreateDate", #1/2/2020#}, {"stCreateTime", 1}, {"stModifyBy", "me"},
                {"stModifyDate", #1/2/2020#}, {"stModifyTime", 2}, {"stRemake", True}, {"stRework", True}, {"stAssociate", False},
                {"stChar900", "X"}, {"stBarcode", "B1 "}, {"stReject", False}, {"stn_prt", "127.0.0.1 "}}
            values.Add(pair.Key, pair.Value)
        Next
        If dropColumn IsNot Nothing Then values.Remove(dropColumn)
        For Each key In values.Keys
            table.Columns.Add(key, values(key).GetType())
        Next
        Return table.Rows.Add(values.Values.ToArray())
    End Function

    <Fact>
    Public Sub StationRowBuildsItsDisplayList()
        Dim row As New clsStation.Row(StationRow("Col13"))
        Assert.Equal(7, row.StationNum)
        Assert.Equal("Assembly", row.Name)
        Assert.Equal("127.0.0.1", row.stn_prt)
        Assert.Equal(20, row.alDisplayList.Count)
        ' Index 13 is the fourteenth slot, stDispList_14, which holds "Col14".
        Assert.Equal("Col14", row.alDisplayList(13))

        ' When item 13 is empty, the list must still have 20 entries, with slot 12 holding "".
        ' Later items keep their positions instead of shifting up.
        Dim without13 As New clsStation.Row(StationRow(""))
        Assert.Equal(20, without13.alDisplayList.Count)
        Assert.Equal("", without13.alDisplayList(12))
        Assert.Equal("Col14", without13.alDisplayList(13))
    End Sub

    <Fact>
    Public Sub StationRowMissingAColumnThrows()
        ' Without stWaitMsg the Row constructor must throw. ThrowsAny also accepts types derived
        ' from ArgumentException.
        Assert.ThrowsAny(Of ArgumentException)(Function() New clsStation.Row(StationRow("Col13", "stWaitMsg")))
    End Sub

    <Fact>
    Public Sub DailyRowTrimsAndDefaults()
        Dim table As New DataTable()
        For Each name In {"Bar_Code", "ListNbr", "KitchenNbr", "LineNbr", "Door_Style", "Length"}
            ' LineNbr and Length are Object columns, so the Integer 4 and the Decimal 12.5 can be
            ' stored as they are.
            table.Columns.Add(name, If(name = "LineNbr" OrElse name = "Length", GetType(Object), GetType(String)))
        Next
        ' Bar_Code is padded and KitchenNbr is DBNull. The asserts expect a trimmed "123", "" for
        ' the null, 0D for Length despite the 12.5 stored, and "" for Wood, which has no column.
        Dim row As New clsRFID_Daily.Row(table.Rows.Add(" 123 ", "L9", DBNull.Value, 4, "Shaker", 12.5D))
        Assert.Equal("123", row.Bar_Code)
        Assert.Equal("", row.KitchenNbr)
        Assert.Equal(4, row.LineNbr)
        Assert.Equal("Shaker", row.Door_Style)
        Assert.Equal(0D, row.Length)
        Assert.Equal("", row.Wood)
    End Sub

    <Fact>
    Public Sub StationLookupWithNoServerReturnsNothingAndLogsTheError()
        Dim folder = Path.Combine(Path.GetTempPath(), "vs-log-" & Guid.NewGuid().ToString("N"))
        Dim file = Path.Combine(folder, "station.log")
        ' Port 1 on loopback with a one-second Connect Timeout makes the connection fail quickly,
        ' which drives GetByStationNbr into its error path.
        clsStation.ConnString = "Server=127.0.0.1,1;Database=x;User Id=a;Password=b;Connect Timeout=1"
        Try
            ' A Warning-level log goes to a fresh temp folder, so the test can read exactly what
            ' the failed lookup wrote.
            Logger.Open(New LoggerSettings(LogLevel.Warning, folder, "station.log"))
            Assert.Null(New clsStation.Cmds().GetByStationNbr(7))
            Assert.Contains("retrieve Station Row", IO.File.ReadAllText(file))
        Finally
            ' Restores an Info-level logger and empties the shared ConnString, so later tests do
            ' not inherit the unreachable server.
            Logger.Open(New LoggerSettings(LogLevel.Info))
            clsStation.ConnString = String.Empty
        End Try
    End Sub

End Class
