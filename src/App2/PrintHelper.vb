' Builds and saves a daily data history record for a print job that the printer object reports as
' already printed, taking its values from the module-level Record. TryPrintList reads twelve
' entries from the printer's alPrintList, looks each one up in Record through
' [Shared].ReadRecordField, shortens it with TruncateValue, joins the results through
' InstanceHolder0534 and hands the text to the printer. Failures are logged with ModuleName and a
' step label instead of being thrown, and the caller learns the outcome only from the returned
' flag and the ByRef message.
Imports RenleTro.CabineTRACK.Omega

Namespace App2
Friend Module PrintHelper

    Public Station As RenleTro.CabineTRACK.Omega.Station
    Private ModuleName As String = "cDailyDataProduction"
    ''' <summary>
    ''' Must be assigned before TryPrintList; if it is Nothing, reading ListNum throws inside the
    ''' inner Try after the printer and station call has already run.
    ''' </summary>
    Public Record As DailyRecord = Nothing


    ''' <summary>
    ''' Returns a stored starting value unless the whole save path succeeds; message is written only
    ''' on the printed, not-printed and inner-failure paths, so with no printer or an outer failure
    ''' it keeps what the caller passed in.
    ''' </summary>
    Public Function TryPrintList(ByRef message As String) As Boolean
        Dim result As Boolean = EmbeddedResourceReader.ReadInt32(12756) <> 0
        Dim logArgs As Object()

        Try
            ' With no printer configured nothing is logged or saved and the starting result is
            ' returned.
            If [Shared].Printer IsNot Nothing Then
                If InstanceHolder125.Invoke([Shared].Printer) Then
                    Try
                        ' If the list has already been sent to the printer, update the database and create a history record
                        logArgs = New Object(EmbeddedResourceReader.ReadInt32(12764) - 1) {}
                        logArgs(EmbeddedResourceReader.ReadInt32(12768)) = [Shared].CurrentStation.lbl_01
                        InstanceHolder021.Execute(CType(EmbeddedResourceReader.ReadInt32(12760), RenleTro.Logger.LogLevel), "Job {0} already printed, saving", logArgs)

                        ' Runs before any field is read, so it has already happened even if
                        ' building the record fails later.
                        InstanceHolder1045.Invoke([Shared].Printer, [Shared].CurrentStation)

                        logArgs = New Object(EmbeddedResourceReader.ReadInt32(12776) - 1) {}
                        logArgs(EmbeddedResourceReader.ReadInt32(12780)) = Record.ListNum
                        InstanceHolder021.Execute(CType(EmbeddedResourceReader.ReadInt32(12772), RenleTro.Logger.LogLevel), "Saving daily data record to disk for list {0}", logArgs)

                        ' Every field repeats one pattern: take the alPrintList entry at a stored
                        ' index, convert it with InstanceHolder0764, read that field from Record,
                        ' then cut it to a stored maximum; to add or reorder fields, the index,
                        ' the limit and the position in the join below must change together.
                        Dim field01 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12784))), Record), EmbeddedResourceReader.ReadInt32(12788))
                        Dim field02 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12792))), Record), EmbeddedResourceReader.ReadInt32(12796))
                        Dim field03 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12800))), Record), EmbeddedResourceReader.ReadInt32(12804))
                        Dim field04 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12808))), Record), EmbeddedResourceReader.ReadInt32(12812))
                        Dim field05 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12816))), Record), EmbeddedResourceReader.ReadInt32(12820))
                        Dim field06 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12824))), Record), EmbeddedResourceReader.ReadInt32(12828))
                        Dim field07 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12832))), Record), EmbeddedResourceReader.ReadInt32(12836))
                        Dim field08 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12840))), Record), EmbeddedResourceReader.ReadInt32(12844))
                        Dim field09 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12848))), Record), EmbeddedResourceReader.ReadInt32(12852))
                        Dim field10 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12856))), Record), EmbeddedResourceReader.ReadInt32(12860))
                        Dim field11 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12864))), Record), EmbeddedResourceReader.ReadInt32(12868))
                        Dim field12 As String = TruncateValue([Shared].ReadRecordField(InstanceHolder0764.Invoke(Holder058.Invoke([Shared].Printer.alPrintList, EmbeddedResourceReader.ReadInt32(12872))), Record), EmbeddedResourceReader.ReadInt32(12876))

                        ' The twelve fields are passed in fixed order, so their positions set the
                        ' layout of the saved text.
                        Dim dailyRecordText As String = InstanceHolder0534.Execute(field01, field02, field03, field04, field05, field06, field07, field08, field09, field10, field11, field12)
                        logArgs = New Object(EmbeddedResourceReader.ReadInt32(12884) - 1) {}
                        logArgs(EmbeddedResourceReader.ReadInt32(12888)) = dailyRecordText
                        InstanceHolder021.Execute(CType(EmbeddedResourceReader.ReadInt32(12880), RenleTro.Logger.LogLevel), "Daily Record: {0}", logArgs)

                        ' Save the daily record
                        Holder049.Invoke([Shared].Printer, dailyRecordText)

                        ' The only assignment that reports success, reached only after the save
                        ' returned without an exception.
                        result = EmbeddedResourceReader.ReadInt32(12892) <> 0
                        message = "Job already printed, daily data record created successfully."
                    Catch exPrinted As Exception
                        ' Any exception from the save path is logged with the step label and the
                        ' text from SingletonHolder47, and result keeps its starting value.
                        logArgs = New Object(EmbeddedResourceReader.ReadInt32(12900) - 1) {}
                        logArgs(EmbeddedResourceReader.ReadInt32(12904)) = ModuleName
                        logArgs(EmbeddedResourceReader.ReadInt32(12908)) = "Daily Data Production - Create Daily Data"
                        logArgs(EmbeddedResourceReader.ReadInt32(12912)) = SingletonHolder47.Invoke(exPrinted)
                        InstanceHolder82.Execute(CType(EmbeddedResourceReader.ReadInt32(12896), RenleTro.Logger.LogLevel), ResourceStrings.GetString(4069), logArgs)
                        message = "Cannot create daily data record."
                    End Try
                Else
                    message = "Cabinet List has not been printed."
                End If
            End If
        Catch exMain As Exception
            ' Failures outside the inner block, such as in the printed check, are logged but leave
            ' message unchanged.
            logArgs = New Object(EmbeddedResourceReader.ReadInt32(12920) - 1) {}
            logArgs(EmbeddedResourceReader.ReadInt32(12924)) = ModuleName
            logArgs(EmbeddedResourceReader.ReadInt32(12928)) = "Daily Data Production - Create Daily Data"
            logArgs(EmbeddedResourceReader.ReadInt32(12932)) = SingletonHolder47.Invoke(exMain)
            InstanceHolder82.Execute(CType(EmbeddedResourceReader.ReadInt32(12916), RenleTro.Logger.LogLevel), ResourceStrings.GetString(4069), logArgs)
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Returns value unchanged when it fits, a cut-down copy when it is longer than maxLength, and
    ''' String.Empty if either step throws.
    ''' </summary>
    Private Function TruncateValue(ByVal value As String, ByVal maxLength As Integer) As String
        Dim result As String = String.Empty

        Try
            ' A length equal to maxLength is kept whole; only strictly longer values are cut.
            If InstanceHolder0412.Invoke(value) > maxLength Then

                ' String value needs to be truncated to add to the daily data history record
                result = InstanceHolder0332.Invoke(value, EmbeddedResourceReader.ReadInt32(12936), maxLength)
            Else
                result = value
            End If
        Catch ex As Exception
            ' An error here is logged under its own step label and yields an empty string, so the
            ' field is stored blank and the record is still built.
            Dim logArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(12944) - 1) {}
            logArgs(EmbeddedResourceReader.ReadInt32(12948)) = ModuleName
            logArgs(EmbeddedResourceReader.ReadInt32(12952)) = "Daily Data Production - Truncate Value"
            logArgs(EmbeddedResourceReader.ReadInt32(12956)) = SingletonHolder47.Invoke(ex)
            InstanceHolder82.Execute(CType(EmbeddedResourceReader.ReadInt32(12940), RenleTro.Logger.LogLevel), ResourceStrings.GetString(4069), logArgs)
        End Try

        Return result
    End Function

End Module
End Namespace
