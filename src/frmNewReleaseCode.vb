Option Strict On

Public Class frmNewReleaseCode
    ''' <summary>
    ''' Holds the random number behind the key code shown on the form; btnOK_Click checks the
    ''' decoded release code against it, so a code is only accepted for the key code generated when
    ''' this form was opened.
    ''' </summary>
    Private rc As Integer = 0

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        Close()
    End Sub

    Private Sub frmNewReleaseCode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' A new key code is generated on every load, so a release code made for an earlier key
        ' code fails the check in btnOK_Click.
        lblKeyCode.Text = GenerateKeycode()
        tbReleaseCode.Text = ""
        tbReleaseCode.Focus()
    End Sub

    Private Function GenerateKeycode() As String
        Try
            Dim rnd As New Random(Date.Now.Millisecond)
            ' rc falls in 1024 to 65534, since the upper bound of Next is exclusive; for rc = 2000
            ' the label shows 2000 * 7 + 12 = 14012 reversed, "21041".
            rc = rnd.Next(1024, 65535)
            Return StrReverse(((rc * 7) + 12).ToString) 'Reversed for "encryption"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error generating KeyCode")
            Return ""
        End Try
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim target As DateTime
        ' This local rc hides the form field, which is why the field is read as Me.rc below.
        Dim rc, tmpDate, tmpModule As Long
        ' For example, "ABCD-EF01-2345" becomes the 12 characters "ABCDEF012345".
        Dim sRC As String = tbReleaseCode.Text.Trim.Replace("-", "") 'Release code is always without dashes

        If sRC.Length <> 12 Then
            MsgBox("Invalid release code!", MsgBoxStyle.Exclamation)
            tbReleaseCode.SelectAll()
            tbReleaseCode.Focus()
            Return
        End If
        'Convert and process release code to its binary parts
        rc = Long.Parse(Mid(sRC, 1, 2) & Mid(sRC, 7, 2), Globalization.NumberStyles.HexNumber)
        ' Each value is four hex digits (0 to 65535) taken from two non-adjacent slices: the check
        ' value from characters 1-2 and 7-8, the date from 11-12 and 3-4, and the modules from 5-6
        ' and 9-10.
        tmpDate = Long.Parse(Mid(sRC, 11, 2) & Mid(sRC, 3, 2), Globalization.NumberStyles.HexNumber)
        tmpModule = Long.Parse(Mid(sRC, 5, 2) & Mid(sRC, 9, 2), Globalization.NumberStyles.HexNumber)

        'Check release code integrity (part #1)
        If rc <> CLng(Me.rc) Then
            MsgBox("Invalid release code!", MsgBoxStyle.Exclamation)
            tbReleaseCode.SelectAll()
            tbReleaseCode.Focus()
            Return
        End If

        'Check release code integrity (part #2)
        target = Licence.Int2Date(CInt(tmpDate))
        ' DateDiff is negative only when the target day is before today, so a code expiring today
        ' is still accepted.
        If DateDiff(DateInterval.Day, Now, target) < 0 Then
            MsgBox("Invalid release code. Already expired!", MsgBoxStyle.Exclamation)
            tbReleaseCode.SelectAll()
            tbReleaseCode.Focus()
            Return
        End If

        With Licence.LicenceInfo
            .Demo = False
            .KeyCode = lblKeyCode.Text
            .ReleaseCode = CStr(rc)
            ' The code is stored in dashed groups of four, whatever dashes the user typed.
            .TypedReleaseCode = Mid(sRC, 1, 4) & "-" & Mid(sRC, 5, 4) & "-" & Mid(sRC, 9, 4)
            .ExpiryDate = target
            .Modules = CInt(tmpModule)
            .HDDSerialNo = Licence.GetVolumeSerialNo()
            .Expired = "0"
        End With

        ' DialogResult becomes OK only when the licence is written; otherwise the form stays open.
        If Licence.WriteLicence(Licence.LicenceInfo) Then
            MsgBox("Release code has been accepted", MsgBoxStyle.Information, "Change Licence")
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub tbReleaseCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbReleaseCode.KeyPress
        ' Letters are upper-cased first, so a to f are accepted.
        e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        Select Case Asc(e.KeyChar)
            Case 8 'Backspace
            Case 65 To 70 'A - F is Ok
            Case 48 To 57 '0 - 9 Ok
            Case 45 'Dash Ok
            Case Else
                e.Handled = True
        End Select
    End Sub

End Class
