' Builds name and value label pairs on the form for entries in the shared display list, and
' numbers the qualifying entries with a running total. UpdateVisibilityReadings reads its starting
' slot, starting flag, thresholds and steps from EmbeddedResourceReader and its fixed texts from
' ResourceStrings, then walks [Shared].DisplayItems with an enumerator. An entry's text either
' passes a first test that may change the total, or must fail a three-way text test. An entry that
' fails it bumps the total and, for slots 0 through 19 after the base shift, gets a new pair of
' labels. Any exception is handed to InstanceHolder092, logged through InstanceHolder82, and
' followed by a call to InstanceHolder0062.
Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing. Its inputs come from [Shared] and stored values.
    ''' Its output is new label controls assigned to the lblD01 to lblD20 and lblValD01 to lblValD20
    ''' fields, each passed to InstanceHolder082 along with InstanceHolder111's result for this
    ''' form.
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
        ' slot starts from a stored value, not from zero. It advances by a stored step after every
        ' entry, qualifying or not, so it follows the entry's position in the list rather than the
        ' number of qualifying entries.
        slot = EmbeddedResourceReader.ReadInt32(6060)
        ' Only the low 8 bits of the stored value decide the starting flag: a stored 1 gives True,
        ' while 256 gives False because its low byte is zero.
        lastWasValid = (EmbeddedResourceReader.ReadInt32(6064) And &HFF) <> 0
        ' total starts at zero. Its value at the moment a pair is built is passed through
        ' Holder069 to both label configurations, so the labels show the total after that entry's
        ' increment.
        total = 0D
        Dim itemText As String
        Dim caughtException As Exception
        Dim station As RenleTro.CabineTRACK.Omega.Station
        ' enumerator starts as Nothing so that the TypeOf test in the Finally block is False if
        ' obtaining it throws.
        Dim enumerator As IEnumerator = Nothing
        ' The outer Try covers everything, including reading the shared state. An error anywhere
        ' is logged here rather than thrown to the caller.
        Try
            station = [Shared].CurrentStation
            ' A null list skips all work: no labels are built and nothing is logged.
            If [Shared].DisplayItems IsNot Nothing Then
                ' The list is processed only when InstanceHolder56's result for it is strictly
                ' greater than the stored threshold. An equal result is skipped just like a
                ' smaller one.
                If InstanceHolder56.Invoke([Shared].DisplayItems) > EmbeddedResourceReader.ReadInt32(6068) Then
                    Try
                        ' The enumerator is obtained inside the inner Try, so the Finally releases
                        ' it even when building a label throws. The exception then still reaches
                        ' the outer Catch.
                        enumerator = InstanceHolder1053.Invoke([Shared].DisplayItems)
                        While InstanceHolder011.Invoke(enumerator)
                            ' The current entry is converted to text once. That same text feeds
                            ' every test below and is the content given to both labels of a pair.
                            itemText = InstanceHolder1153.Execute(InstanceHolder0262.Invoke(enumerator))
                            ' This test takes priority. An entry that passes it never reaches the
                            ' three-way test below, never gets labels, and can change total only
                            ' through the stored increment.
                            If InstanceHolder1055.Execute(InstanceHolder0452.Invoke(itemText)) Then
                                ' The increment is added only while the flag is False. The flag is
                                ' then overwritten from one stored value here and another in the
                                ' qualifying branch, so those two values decide whether
                                ' consecutive entries passing this test each add it.
                                If Not lastWasValid Then
                                    ' One operand is a Double, so the sum is computed as a Double
                                    ' and CDec converts it back to Decimal. A result beyond
                                    ' Decimal's range raises OverflowException, which the outer
                                    ' Catch handles.
                                    total = CDec(InstanceHolder1044.Execute(total) + EmbeddedResourceReader.ReadDouble(6072))
                                End If
                                lastWasValid = (EmbeddedResourceReader.ReadInt32(6080) And &HFF) <> 0
                            ElseIf Not (InstanceHolder0583.Execute(InstanceHolder1303.Invoke(itemText), ResourceStrings.GetString(8671), EmbeddedResourceReader.ReadInt32(6084) <> 0) = EmbeddedResourceReader.ReadInt32(6088) Or
                                        InstanceHolder0583.Execute(InstanceHolder1303.Invoke(itemText), ResourceStrings.GetString(8678), EmbeddedResourceReader.ReadInt32(6092) <> 0) = EmbeddedResourceReader.ReadInt32(6096) Or
                                        InstanceHolder0583.Execute(InstanceHolder1303.Invoke(itemText), ResourceStrings.GetString(8689), EmbeddedResourceReader.ReadInt32(6100) <> 0) = EmbeddedResourceReader.ReadInt32(6104)) Then
                                ' This line is reached only when none of the three comparisons
                                ' holds. Each comparison checks InstanceHolder0583's result for
                                ' the converted text, one resource string and a stored Boolean
                                ' against its own stored value. Or evaluates all three without
                                ' short-circuiting. Here total grows by exactly one through
                                ' InstanceHolder0782, before the case is chosen.
                                total = InstanceHolder0782.Execute(total, Decimal.One)
                                ' The slot is shifted by a stored base, and only results 0 through
                                ' 19 match a case. Any other result adds no labels, though the
                                ' total above has already changed. For example, with a start of 0,
                                ' a base of 0 and a step of 1, a qualifying fourth item (slot 3)
                                ' fills lblD04 and lblValD04, while a twenty-first item (slot
                                ' 20) adds nothing.
                                Select Case slot - EmbeddedResourceReader.ReadInt32(6108)
                                    Case 0
                                        ' Both controls are new instances from SingletonHolder136.
                                        ' The fields are simply reassigned, and nothing in this
                                        ' method removes the controls they referenced before.
                                        lblD01 = SingletonHolder136.Execute()
                                        lblValD01 = SingletonHolder136.Execute()
                                        ' The name label is configured and passed on first,
                                        ' because the value label is placed using
                                        ' InstanceHolder1172's result for the name label as its
                                        ' offset.
                                        Me.ConfigureStatusLabel(lblD01, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD01)
                                        Me.ConfigureStatusLabelAtOffset(lblValD01, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD01))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD01)
                                        ' Only Case 0 sets _rowSpacing, measured from lblD01 after
                                        ' it has been configured and passed on. If no entry lands
                                        ' on slot 0, _rowSpacing keeps whatever value it already
                                        ' had.
                                        _rowSpacing = InstanceHolder1352.Invoke(lblD01)
                                    ' Cases 1 through 19 repeat the Case 0 steps on their own
                                    ' label pair. They differ only in which fields they assign,
                                    ' and none of them touches _rowSpacing.
                                    Case 1
                                        lblD02 = SingletonHolder136.Execute()
                                        lblValD02 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD02, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD02)
                                        Me.ConfigureStatusLabelAtOffset(lblValD02, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD02))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD02)
                                    Case 2
                                        lblD03 = SingletonHolder136.Execute()
                                        lblValD03 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD03, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD03)
                                        Me.ConfigureStatusLabelAtOffset(lblValD03, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD03))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD03)
                                    Case 3
                                        lblD04 = SingletonHolder136.Execute()
                                        lblValD04 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD04, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD04)
                                        Me.ConfigureStatusLabelAtOffset(lblValD04, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD04))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD04)
                                    Case 4
                                        lblD05 = SingletonHolder136.Execute()
                                        lblValD05 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD05, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD05)
                                        Me.ConfigureStatusLabelAtOffset(lblValD05, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD05))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD05)
                                    Case 5
                                        lblD06 = SingletonHolder136.Execute()
                                        lblValD06 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD06, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD06)
                                        Me.ConfigureStatusLabelAtOffset(lblValD06, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD06))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD06)
                                    Case 6
                                        lblD07 = SingletonHolder136.Execute()
                                        lblValD07 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD07, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD07)
                                        Me.ConfigureStatusLabelAtOffset(lblValD07, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD07))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD07)
                                    Case 7
                                        lblD08 = SingletonHolder136.Execute()
                                        lblValD08 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD08, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD08)
                                        Me.ConfigureStatusLabelAtOffset(lblValD08, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD08))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD08)
                                    Case 8
                                        lblD09 = SingletonHolder136.Execute()
                                        lblValD09 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD09, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD09)
                                        Me.ConfigureStatusLabelAtOffset(lblValD09, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD09))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD09)
                                    Case 9
                                        lblD10 = SingletonHolder136.Execute()
                                        lblValD10 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD10, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD10)
                                        Me.ConfigureStatusLabelAtOffset(lblValD10, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD10))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD10)
                                    Case 10
                                        lblD11 = SingletonHolder136.Execute()
                                        lblValD11 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD11, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD11)
                                        Me.ConfigureStatusLabelAtOffset(lblValD11, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD11))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD11)
                                    Case 11
                                        lblD12 = SingletonHolder136.Execute()
                                        lblValD12 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD12, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD12)
                                        Me.ConfigureStatusLabelAtOffset(lblValD12, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD12))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD12)
                                    Case 12
                                        lblD13 = SingletonHolder136.Execute()
                                        lblValD13 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD13, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD13)
                                        Me.ConfigureStatusLabelAtOffset(lblValD13, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD13))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD13)
                                    Case 13
                                        lblD14 = SingletonHolder136.Execute()
                                        lblValD14 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD14, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD14)
                                        Me.ConfigureStatusLabelAtOffset(lblValD14, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD14))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD14)
                                    Case 14
                                        lblD15 = SingletonHolder136.Execute()
                                        lblValD15 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD15, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD15)
                                        Me.ConfigureStatusLabelAtOffset(lblValD15, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD15))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD15)
                                    Case 15
                                        lblD16 = SingletonHolder136.Execute()
                                        lblValD16 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD16, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD16)
                                        Me.ConfigureStatusLabelAtOffset(lblValD16, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD16))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD16)
                                    Case 16
                                        lblD17 = SingletonHolder136.Execute()
                                        lblValD17 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD17, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD17)
                                        Me.ConfigureStatusLabelAtOffset(lblValD17, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD17))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD17)
                                    Case 17
                                        lblD18 = SingletonHolder136.Execute()
                                        lblValD18 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD18, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD18)
                                        Me.ConfigureStatusLabelAtOffset(lblValD18, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD18))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD18)
                                    Case 18
                                        lblD19 = SingletonHolder136.Execute()
                                        lblValD19 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD19, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD19)
                                        Me.ConfigureStatusLabelAtOffset(lblValD19, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD19))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD19)
                                    Case 19
                                        lblD20 = SingletonHolder136.Execute()
                                        lblValD20 = SingletonHolder136.Execute()
                                        Me.ConfigureStatusLabel(lblD20, itemText, Holder069.Execute(total))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblD20)
                                        Me.ConfigureStatusLabelAtOffset(lblValD20, itemText, Holder069.Execute(total), InstanceHolder1172.Invoke(lblD20))
                                        InstanceHolder082.Invoke(InstanceHolder111.Invoke(Me), lblValD20)
                                End Select
                                ' The flag is written after every entry that fails the three-way
                                ' test, whether or not a case matched. The next entry that passes
                                ' the first test therefore sees this stored value rather than the
                                ' one set in that branch.
                                lastWasValid = (EmbeddedResourceReader.ReadInt32(6112) And &HFF) <> 0
                            End If
                            ' The step applies after every entry, including entries that pass the
                            ' first test. With a start of 0 and a step of 1, the fifth entry is
                            ' slot 4 even if only two entries before it qualified. A step of 0
                            ' would send every qualifying entry to the same case and overwrite the
                            ' same pair.
                            slot += EmbeddedResourceReader.ReadInt32(6116)
                        End While
                    Finally
                        ' A TypeOf test on Nothing is False, so no release is attempted if the
                        ' enumerator was never obtained.
                        If TypeOf enumerator Is IDisposable Then
                            ' The release runs both when the loop ends normally and when it
                            ' throws, before control moves to the outer Catch.
                            InstanceHolder0502.Invoke(TryCast(enumerator, IDisposable))
                        End If
                    End Try
                End If
            End If
            station = Nothing
        Catch ex As Exception
            ' Any exception stops the walk at its current entry. Labels already built for earlier
            ' entries stay, and later entries are not processed.
            InstanceHolder092.Execute(ex)
            caughtException = ex
            ' The log level, the format string and the layout of the argument array all come from
            ' stored values or resource strings, so this path depends on the same stored data as
            ' the main path.
            Dim logLevel As Integer = EmbeddedResourceReader.ReadInt32(6120)
            Dim logFormat As String = ResourceStrings.GetString(4069)
            ' The stored value minus one is the array's upper bound, so a stored 3 gives indexes 0
            ' to 2. Each stored index below must fall inside that range, or the assignment throws
            ' from inside this Catch and escapes the method.
            Dim logArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(6124) - 1) {}
            ' In order of assignment, the three arguments are InstanceHolder140's result for this
            ' form, a fixed resource string, and SingletonHolder47's result for the exception.
            ' Their positions in the array come from the stored indexes, not from this order.
            logArgs(EmbeddedResourceReader.ReadInt32(6128)) = InstanceHolder140.Invoke(Me)
            logArgs(EmbeddedResourceReader.ReadInt32(6132)) = ResourceStrings.GetString(8702)
            logArgs(EmbeddedResourceReader.ReadInt32(6136)) = SingletonHolder47.Invoke(caughtException)
            ' The stored Integer is cast to RenleTro.Logger.LogLevel without a range check, so any
            ' value passes through as that enum type.
            InstanceHolder82.Execute(CType(logLevel, RenleTro.Logger.LogLevel), logFormat, logArgs)
            ' InstanceHolder0062 runs only on the exception path, and only after the logging call
            ' has returned.
            InstanceHolder0062.Execute()
        End Try
    End Sub
End Class
End Namespace
