' Shows rework reason codes fetched from the host control and passes the operator's choice back
' through mCurrentReasonCodeRow. On load, GetWhyReworkRecords fills a list, and each record
' becomes a row showing its code and description, with the record itself kept in the row's Tag.
' Typing or scanning into the text box selects the row whose code matches. OK then reads the one
' selected row's Tag back. OK and Cancel only hide the form, so the caller reads
' mCurrentReasonCodeRow afterwards: it holds the chosen record after OK and Nothing after Cancel.
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.FTDI
Imports NAT = RenleTro.API.Types
Imports RenleTro.API.Objects
Imports System.Collections.Generic
Imports RenleTro
Imports RenleTro.Logger

Namespace VisibilityStation
Public Class frmReasonWhy

    ''' <summary>
    ''' The caller's result. OK sets it and Cancel clears it. Load does not reset it, so a value
    ''' from an earlier use stays until one of these buttons runs.
    ''' </summary>
    Public mCurrentReasonCodeRow As WhyReworkRecord
#Region " Class Level Variables "
    Private mThisReasonCodeRow As WhyReworkRecord
    Private mThisReasonCodeTable As DataTable
    Private mWhyReworkRecords As List(Of WhyReworkRecord)
    Private mIsSimulator As Boolean = False
#End Region
    Public mHostCtrl As HostControl
    Public Property HostControl As HostControl
        Get
            Return mHostCtrl
        End Get
        Set(ByVal value As HostControl)
            mHostCtrl = value
        End Set
    End Property

    Private Sub frmReasonWhy_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mHostCtrl = Nothing
        Me.Hide()
    End Sub

    Private Sub frmReasonWhy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "WHY FORM Load")
            ' Lets pending UI messages run before the host is queried.
            Application.DoEvents()
            ' The host call fills this list in place. With no host, or a False result, the list
            ' stays empty and the form opens with no rows.
            mWhyReworkRecords = New List(Of WhyReworkRecord)
            Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "WHY Form: load list of reason codes")

            'fill listview with reasoncodes
            If Me.mHostCtrl IsNot Nothing Then
                Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "Why Form load: set host control")
                If Me.mHostCtrl.GetWhyReworkRecords(mWhyReworkRecords) Then
                    Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "Why Form load: reason codes received")
                    Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "Why Form load: list of reason codes (count)=" & mWhyReworkRecords.Count.ToString())
                    If mWhyReworkRecords.Count > 0 Then
                        Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "Why Form load: load list of reason codes count > 0")
                        For Each rewRcd As WhyReworkRecord In mWhyReworkRecords
                            ' Column 0 holds Why as text, and the text box filter compares against
                            ' it: a Why of 12 shows as "12". The Tag keeps the record, so OK
                            ' returns the object rather than the displayed text.
                            Dim item As New ListViewItem(New String() {rewRcd.Why.ToString(), rewRcd.Description})
                            item.Tag = rewRcd
                            ReasonsListView.Items.Add(item)
                        Next
                        Log(LogLevel.Debug, "UI", Me.Name, "WHY FORM", "Why Form load: loaded list of reason codes (rows)=" & ReasonsListView.Items.Count.ToString())
                    End If
                End If
            End If

            'Clear the txtbox
            Me.WhyTextBox.Focus()
            ' Focuses and then empties the box so the next scan starts fresh. Clearing raises
            ' TextChanged, which does nothing on blank text.
            Me.WhyTextBox.Clear()
        Catch ex As Exception
            ErrorLog(LogLevel.Err, "UI_ERROR", Me.Name, "WHY FORM ERROR", ex.ToString())
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.mCurrentReasonCodeRow = Nothing
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Try
            Dim selectedRowTotal As Integer = 0
            Dim thisReasonWhyWhy As ListViewItem = Nothing
            ' Counts selected rows by scanning every item, and keeps the last selected one found.
            For Each sLvItm As ListViewItem In ReasonsListView.Items
                If sLvItm.Selected Then
                    selectedRowTotal = selectedRowTotal + 1
                    thisReasonWhyWhy = sLvItm
                End If
            Next

            If selectedRowTotal = 0 Then
                MsgBox("A seleted row is required. ", MsgBoxStyle.Critical, "ERROR")
                Exit Sub
            ElseIf selectedRowTotal = 1 Then
                Dim wrr As WhyReworkRecord = CType(thisReasonWhyWhy.Tag, WhyReworkRecord)
                ' A Why of 0 is refused only when CurrentAction is 0. In that case the box is
                ' cleared for another scan and the form stays open. With any other action, a Why 0
                ' record is accepted.
                If wrr.Why = 0 And CInt(App2.[Shared].CurrentAction) = 0 Then
                    MsgBox("Please Scan another tag to get the correct Why code.", MsgBoxStyle.Information, "Reason Why Reject")
                    Me.WhyTextBox.Focus()
                    Me.WhyTextBox.Clear()
                    Exit Sub
                Else
                    mCurrentReasonCodeRow = wrr
                    Me.Hide()
                    Exit Sub
                End If
            End If
            ' Reached only when two or more rows are selected, and the form stays open.
            Dim ret As MsgBoxResult = MsgBox("An Error with the Touchscreen has occured, Please try again.", MsgBoxStyle.Critical, "ERROR")
        Catch ex As Exception
            ErrorLog(LogLevel.Err, "UI_ERROR", Me.Name, "WHY FORM ERROR", ex.ToString())
        End Try
    End Sub

    Private Sub txtWhy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhyTextBox.TextChanged
        Try
            ' The string comparison is true for any text that is not blank. On blank text,
            ' existing selections are left as they are.
            If Me.WhyTextBox.Text.Trim() > "" Then
                For Each sLvItm As ListViewItem In ReasonsListView.Items
                    ' The match is exact and untrimmed. Rows that do not match are deselected, so
                    ' only the code as typed so far stays selected for OK.
                    If sLvItm.SubItems(0).Text = Me.WhyTextBox.Text Then
                        sLvItm.Checked = True
                        sLvItm.Selected = True
                        ReasonsListView.EnsureVisible(sLvItm.Index)
                    Else
                        sLvItm.Checked = False
                        sLvItm.Selected = False
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(LogLevel.Err, "UI_ERROR", Me.Name, "WHY TEXT ERROR", ex.ToString())
        End Try
    End Sub
End Class
End Namespace
