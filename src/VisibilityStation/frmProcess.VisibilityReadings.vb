Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks DisplayItems, keeping a running total and a slot counter. For qualifying items it adds
    ''' a pair of labels to a collection obtained from this form, with one pair per slot case. Any
    ''' exception is logged instead of rethrown.
    ''' </summary>
    Private Sub UpdateVisibilityReadings()
        Dim slot As Integer
        Dim epc, smd As String
        Dim total As Decimal
        Dim lastWasValid As Boolean
        Dim firstLabel As Label = Nothing
        Dim secondLabel As Label = Nothing
        epc = String.Empty
        smd = String.Empty
        ' The start slot and the initial flag come from stored values, not from the form's current
        ' state.
        slot = EmbeddedResourceReader.ReadInt32(6060)
        ' Only the low byte of the stored value decides the flag, so a value whose low byte is
        ' zero gives False even if the higher bits are set.
        lastWasValid = (EmbeddedResourceReader.ReadInt32(6064) And &HFF) <> 0
        total = 0D
        Dim itemText As String
        Dim caughtException As Exception
        Dim station As RenleTro.CabineTRACK.Omega.Station
        Dim enumerator As IEnumerator = Nothing
        Try
            station = [Shared].CurrentStation
            ' When DisplayItems is Nothing, nothing is read, the total stays at zero and no labels
            ' are added.
            If [Shared].DisplayItems IsNot Nothing Then
                ' The count must be strictly greater than the stored threshold. A count equal to
                ' the threshold skips the loop.
                If InstanceHolder56.Invoke([Shared].DisplayItems) > EmbeddedResourceReader.ReadInt32(6068) Then
                    Try
                        enumerator = InstanceHolder1053.Invoke([Shared].DisplayItems)
                        While InstanceHolder011.Invoke(enumerator)
                            itemText = InstanceHolder1153.Execute(InstanceHolder0262.Invoke(enumerator))
                            ' Items that pass this check only affect the total and the flag and
                            ' never add labels.
                            If InstanceHolder1055.Execute(InstanceHolder0452.Invoke(itemText)) Then
                                ' The stored amount is added only while the flag is clear. Whether
                                ' consecutive passing items each add to the total depends on the
                                ' value the flag is reset to below.
                                If Not lastWasValid Then
                                    ' The sum is converted back to Decimal by CDec. If the result
                                    ' is outside the Decimal range, CDec throws OverflowException,
                                    ' which ends the loop and is logged by the outer Catch.
                                    total = CDec(InstanceHolder1044.Execute(total) + EmbeddedResourceReader.ReadDouble(6072))
                                End If
                                lastWasValid = (EmbeddedResourceReader.ReadInt32(6080) And &HFF) <> 0
                            ElseIf Not (InstanceHolder0583.Execute(InstanceHolder1303.Invoke(itemText), ResourceStrings.GetString(8671), EmbeddedResourceReader.ReadInt32(6084) <> 0) = EmbeddedResourceReader.ReadInt32(6088) Or
                                        InstanceHolder0583.Execute(InstanceHolder1303.Invoke(itemText), ResourceStrings.GetString(8678), EmbeddedResourceReader.ReadInt32(6092) <> 0) = EmbeddedResourceReader.ReadInt32(6096) Or
                                        InstanceHolder0583.Execute(InstanceHolder1303.Invoke(itemText), ResourceStrings.GetString(8689), EmbeddedResourceReader.ReadInt32(6100) <> 0) = EmbeddedResourceReader.ReadInt32(6104)) Then
                                ' This branch is reached only when the item fails the first check
                                ' and none of the three comparisons against the resource strings
                                ' equals its expected result. VB's Or evaluates all three
                                ' comparisons every time, unlike OrElse.
                                total = InstanceHolder0782.Execute(total, Decimal.One)
                                ' The slot is shifted by a stored base, and only results 0 through
                                ' 19 match a case. Any other result adds no labels, though the
                                ' total above has already changed. For example, with a start of 0,
                                ' a base of 0 and a step of 1, a qualifying fourth item (slot 3)
                                ' fills StateLabel and SpeedLabel, while a twenty-first item (slot
                                ' 20) adds nothing.
                                Select Case slot - EmbeddedResourceReader.ReadInt32(6108)
                                    Case 0
                                        ' These field assignments replace the previous references
                                        ' on each pass through this case. This method only adds
                                        ' labels to the collection and never removes the ones the
                                        ' fields referred to before.
                                        PercentLabel = SingletonHolder136.Execute()
                                        CountLabel = SingletonHolder136.Execute()
                                        ' Both labels of a pair are configured from the same
                                        ' updated total, so they show the same running number.
                                        Me.ConfigureStatusLabel(PercentLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), PercentLabel)
                                        ' The second label is positioned from a value read off the
                                        ' first label, so the first must be created and configured
                                        ' before this call.
                                        Me.ConfigureStatusLabelAtOffset(CountLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(PercentLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), CountLabel)
                                        ' Only case 0 sets _rowSpacing, taking it from the first
                                        ' label of that pair. The other cases leave it unchanged.
                                        _rowSpacing = InstanceHolder1352.Invoke(PercentLabel)
                                    Case 1
                                        NameLabel = SingletonHolder136.Execute()
                                        PathLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(NameLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), NameLabel)
                                        Me.ConfigureStatusLabelAtOffset(PathLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(NameLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), PathLabel)
                                    Case 2
                                        SizeLabel = SingletonHolder136.Execute()
                                        TimeLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(SizeLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), SizeLabel)
                                        Me.ConfigureStatusLabelAtOffset(TimeLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(SizeLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), TimeLabel)
                                    Case 3
                                        StateLabel = SingletonHolder136.Execute()
                                        SpeedLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(StateLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), StateLabel)
                                        Me.ConfigureStatusLabelAtOffset(SpeedLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(StateLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), SpeedLabel)
                                    Case 4
                                        RateLabel = SingletonHolder136.Execute()
                                        TotalLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(RateLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), RateLabel)
                                        Me.ConfigureStatusLabelAtOffset(TotalLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(RateLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), TotalLabel)
                                    Case 5
                                        RemainingLabel = SingletonHolder136.Execute()
                                        ElapsedLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(RemainingLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), RemainingLabel)
                                        Me.ConfigureStatusLabelAtOffset(ElapsedLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(RemainingLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), ElapsedLabel)
                                    Case 6
                                        ErrorLabel = SingletonHolder136.Execute()
                                        WarningLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(ErrorLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), ErrorLabel)
                                        Me.ConfigureStatusLabelAtOffset(WarningLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(ErrorLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), WarningLabel)
                                    Case 7
                                        InfoLabel2 = SingletonHolder136.Execute()
                                        DetailLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(InfoLabel2, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), InfoLabel2)
                                        Me.ConfigureStatusLabelAtOffset(DetailLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(InfoLabel2))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), DetailLabel)
                                    Case 8
                                        OwnerLabel = SingletonHolder136.Execute()
                                        ModeLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(OwnerLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), OwnerLabel)
                                        Me.ConfigureStatusLabelAtOffset(ModeLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(OwnerLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), ModeLabel)
                                    Case 9
                                        VersionLabel = SingletonHolder136.Execute()
                                        IdLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(VersionLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), VersionLabel)
                                        Me.ConfigureStatusLabelAtOffset(IdLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(VersionLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), IdLabel)
                                    Case 10
                                        HostLabel = SingletonHolder136.Execute()
                                        PortLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(HostLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), HostLabel)
                                        Me.ConfigureStatusLabelAtOffset(PortLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(HostLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), PortLabel)
                                    Case 11
                                        UserLabel = SingletonHolder136.Execute()
                                        MessageLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(UserLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), UserLabel)
                                        Me.ConfigureStatusLabelAtOffset(MessageLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(UserLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), MessageLabel)
                                    Case 12
                                        StatusMessageLabel = SingletonHolder136.Execute()
                                        TitleDetailLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(StatusMessageLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), StatusMessageLabel)
                                        Me.ConfigureStatusLabelAtOffset(TitleDetailLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(StatusMessageLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), TitleDetailLabel)
                                    Case 13
                                        NoteLabel = SingletonHolder136.Execute()
                                        FooterLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(NoteLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), NoteLabel)
                                        Me.ConfigureStatusLabelAtOffset(FooterLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(NoteLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), FooterLabel)
                                    Case 14
                                        HintLabel = SingletonHolder136.Execute()
                                        BannerLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(HintLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), HintLabel)
                                        Me.ConfigureStatusLabelAtOffset(BannerLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(HintLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), BannerLabel)
                                    Case 15
                                        CaptionLabel = SingletonHolder136.Execute()
                                        SourceLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(CaptionLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), CaptionLabel)
                                        Me.ConfigureStatusLabelAtOffset(SourceLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(CaptionLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), SourceLabel)
                                    Case 16
                                        TargetLabel = SingletonHolder136.Execute()
                                        FileLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(TargetLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), TargetLabel)
                                        Me.ConfigureStatusLabelAtOffset(FileLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(TargetLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), FileLabel)
                                    Case 17
                                        FolderLabel = SingletonHolder136.Execute()
                                        ResultLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(FolderLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), FolderLabel)
                                        Me.ConfigureStatusLabelAtOffset(ResultLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(FolderLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), ResultLabel)
                                    Case 18
                                        SummaryLabel = SingletonHolder136.Execute()
                                        GroupLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(SummaryLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), SummaryLabel)
                                        Me.ConfigureStatusLabelAtOffset(GroupLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(SummaryLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), GroupLabel)
                                    Case 19
                                        ItemLabel = SingletonHolder136.Execute()
                                        CodeLabel = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(ItemLabel, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), ItemLabel)
                                        Me.ConfigureStatusLabelAtOffset(CodeLabel, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(ItemLabel))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), CodeLabel)
                                End Select
                                ' The flag is also reset after a qualifying item, so the increment
                                ' rule above applies again after this branch.
                                lastWasValid = (EmbeddedResourceReader.ReadInt32(6112) And &HFF) <> 0
                            End If
                            ' The slot advances for every item, whether or not it qualifies or
                            ' adds labels, so the slot reflects the item's position in
                            ' DisplayItems rather than how many labels have been added.
                            slot += EmbeddedResourceReader.ReadInt32(6116)
                        End While
                    Finally
                        ' This block also runs when the loop throws, so the enumerator is disposed
                        ' before the exception reaches the outer Catch. Enumerators that are not
                        ' IDisposable are skipped.
                        If TypeOf enumerator Is IDisposable Then
                            InstanceHolder0502.Invoke(TryCast(enumerator, IDisposable))
                        End If
                    End Try
                End If
            End If
            station = Nothing
        Catch ex As Exception
            ' This call is made before the log entry is built, so it runs even if building the log
            ' arguments throws.
            InstanceHolder092.Execute(ex)
            caughtException = ex
            Dim logLevel As Integer = EmbeddedResourceReader.ReadInt32(6120)
            Dim logFormat As String = ResourceStrings.GetString(4069)
            ' The three indices below must each be less than the stored array size, or the handler
            ' itself throws and the exception leaves this method unlogged.
            Dim logArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(6124) - 1) {}
            logArgs(EmbeddedResourceReader.ReadInt32(6128)) = InstanceHolder140.Invoke(Me)
            logArgs(EmbeddedResourceReader.ReadInt32(6132)) = ResourceStrings.GetString(8702)
            logArgs(EmbeddedResourceReader.ReadInt32(6136)) = SingletonHolder47.Invoke(caughtException)
            ' The stored level is cast straight to LogLevel. A value that names no member is still
            ' passed through.
            InstanceHolder82.Execute(CType(logLevel, RenleTro.Logger.LogLevel), logFormat, logArgs)
            InstanceHolder0062.Execute()
        End Try
    End Sub
End Class
End Namespace
