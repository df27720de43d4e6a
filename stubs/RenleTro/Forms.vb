' Replaces the RenleTro form helpers: the on-screen keyboard button, the text-box validator, the
' password hasher and the password prompt. Written from their callers in src/.
Imports System.Globalization
Imports System.Text

Namespace RenleTro

    ''' <summary>A button that opens a touch keyboard typing into ReadOnlyTextBox (or the focused text box).</summary>
    Public Class OnScreenKeyboardButton
        Inherits Button

        Private mKeyboard As Form
        Private mLocation As Point?

        Public Property ReadOnlyTextBox As Object

        Public Sub New()
            Text = "Keyboard"
        End Sub

        Public Sub SetKeyboardLocation(x As Integer, y As Integer)
            mLocation = New Point(x, y)
            If mKeyboard IsNot Nothing Then mKeyboard.Location = mLocation.Value
        End Sub

        Public Sub HideKeyboard()
            If mKeyboard IsNot Nothing Then mKeyboard.Close()
            mKeyboard = Nothing
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If mKeyboard IsNot Nothing Then
                HideKeyboard()
                Return
            End If
            mKeyboard = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False,
                                       .TopMost = True, .ClientSize = New Size(10 * 40, 4 * 40), .StartPosition = FormStartPosition.Manual}
            mKeyboard.Location = If(mLocation, PointToScreen(New Point(0, Height)))
            Dim keys = "1234567890QWERTYUIOPASDFGHJKL-ZXCVBNM.<"
            For i = 0 To keys.Length - 1
                Dim key = New Button With {.Text = keys(i), .Bounds = New Rectangle((i Mod 10) * 40, (i \ 10) * 40, 40, 40), .TabStop = False}
                AddHandler key.Click, AddressOf KeyClick
                mKeyboard.Controls.Add(key)
            Next
            AddHandler mKeyboard.FormClosed, Sub() mKeyboard = Nothing
            mKeyboard.Show(FindForm())
        End Sub

        Private Sub KeyClick(sender As Object, e As EventArgs)
            Dim box = TryCast(ReadOnlyTextBox, TextBox)
            If box Is Nothing AndAlso FindForm() IsNot Nothing Then box = TryCast(FindForm().ActiveControl, TextBox)
            If box Is Nothing Then Return
            Dim key = DirectCast(sender, Button).Text
            If key = "<" Then
                If box.Text.Length > 0 Then box.Text = box.Text.Substring(0, box.Text.Length - 1)
            Else
                box.Text &= key
            End If
        End Sub
    End Class

End Namespace

Namespace RenleTro.Windows.Forms

    ''' <summary>Per-text-box rules; Validate checks one box and brings it into view when it fails.</summary>
    Public Class FormValidator
        Public Event MovingFocusToControl(ctrl As Control)

        Private ReadOnly mRules As New Dictionary(Of TextBox, Func(Of String, Boolean))

        Public Sub AddTextBoxStringValidation(box As TextBox, initialValue As String)
            box.Text = initialValue
            mRules(box) = Function(text) text IsNot Nothing
        End Sub

        ''' <summary>A number from minValue to maxValue with at most decimals decimals; empty only when allowEmpty and not required.</summary>
        Public Sub AddTextBoxIntegerValidation(box As TextBox, initialValue As Double, minValue As Double, maxValue As Double,
                                               decimals As Integer, allowEmpty As Boolean, required As Boolean)
            box.Text = initialValue.ToString(CultureInfo.InvariantCulture)
            mRules(box) = Function(text)
                              If String.IsNullOrWhiteSpace(text) Then Return allowEmpty AndAlso Not required
                              Dim value As Double
                              If Not Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return False
                              Return value >= minValue AndAlso value <= maxValue AndAlso Math.Round(value, decimals) = value
                          End Function
        End Sub

        Public Function Validate(box As TextBox) As Boolean
            Dim rule As Func(Of String, Boolean) = Nothing
            If Not mRules.TryGetValue(box, rule) OrElse rule(box.Text) Then Return True
            RaiseEvent MovingFocusToControl(box)
            box.Focus()
            Return False
        End Function
    End Class

    ''' <summary>
    ''' The stored form of a password: the station keeps its password encrypted with the library's
    ''' Encryption, so the same text always gives the same stored value.
    ''' </summary>
    Public Class PasswordHasher
        Public Shared Function HashPassword(password As String) As String
            Return RenleTro.CabineTRACK.Omega.Encryption.Encrypt(password)
        End Function
    End Class

End Namespace

Namespace RenleTro.CabineTRACK

    ''' <summary>Modal password prompt: a password box, OK and Cancel.</summary>
    Public Class frmEnterPassword
        Inherits Form

        Private ReadOnly mPasswordBox As New TextBox With {.UseSystemPasswordChar = True, .Bounds = New Rectangle(12, 12, 260, 24), .Name = "PasswordTextBox"}

        Public Sub New()
            Text = "Enter Password"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(284, 84)
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(116, 48, 75, 26), .Name = "OkButton"}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(197, 48, 75, 26), .Name = "CancelButton"}
            Controls.AddRange(New Control() {mPasswordBox, ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        Public ReadOnly Property Password As String
            Get
                Return mPasswordBox.Text
            End Get
        End Property
    End Class

End Namespace
