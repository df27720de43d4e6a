Imports App2
Imports RenleTro.CabineTRACK.Omega

Public Class SharedTests

    <Fact>
    Public Sub RecordFieldsAreReadByColumnName()
        Dim record As New DailyRecord With {.Bar_Code = "B-1", .Quantity = "4", .Door_Style = "Shaker", .ListNum = "L7"}
        ' Both record readers face the same cases, so the two must agree.
        Dim readers As Func(Of String, DailyRecord, String)() = {AddressOf [Shared].GetRecordField, AddressOf [Shared].ReadRecordField}
        For Each read In readers
            Assert.Equal("B-1", read("BAR_CODE", record))
            ' Lookup goes by column name, not property name. " Qty " finds Quantity despite its
            ' case and spaces, and DoorStyle finds Door_Style, yet "Quantity" itself gives "".
            Assert.Equal("4", read(" Qty ", record))
            Assert.Equal("Shaker", read("DoorStyle", record))
            Assert.Equal("L7", read("ListNum", record))
            Assert.Equal("", read("Quantity", record))
            ' A null column name or a null record gives "", not an exception.
            Assert.Equal("", read(Nothing, record))
            Assert.Equal("", read("Wood", Nothing))
        Next
    End Sub

    <Fact>
    Public Sub DisplayListHasTwentySlotsInOrder()
        ' Only slots 1, 3 and 20 are set. DisplayItems is zero-based, so DisplayList_03 lands at
        ' index 2, and the empty slots must read "".
        Dim station As New Station With {.DisplayList_01 = "BAR_CODE", .DisplayList_03 = "Qty", .DisplayList_20 = "tag_id"}
        [Shared].FillDisplayList(station)
        Assert.Equal(20, [Shared].DisplayItems.Count)
        Assert.Equal("BAR_CODE", [Shared].DisplayItems(0))
        Assert.Equal("", [Shared].DisplayItems(1))
        Assert.Equal("Qty", [Shared].DisplayItems(2))
        Assert.Equal("tag_id", [Shared].DisplayItems(19))
        ' FillDisplayList must also write String.Empty back into the station's unset slots.
        Assert.Equal(String.Empty, station.DisplayList_02)
    End Sub

End Class
