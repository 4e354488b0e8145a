' Runs the about box, which can open a thanks dialog and drive license registration. A passcode is
' collected through DialogLicensePassCode and handed to FormMain.LicenseRegist, and the returned
' code picks the message shown. LicenseMode reuses the same path for callers that need only the
' registration outcome.
Option Strict Off

Public Class DialogAbout

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogSpecialThanks.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LicenseUpdate()
    End Sub

    ''' <summary>
    ''' Returns True only when the passcode dialog is confirmed and LicenseRegist returns 0.
    ''' Cancelling the passcode dialog or getting any other code gives False, and codes other than
    ''' 0, 1, 2 and -1 show no message.
    ''' </summary>
    Private Function LicenseUpdate() As Boolean
        Dim result As Boolean = False
        If DialogLicensePassCode.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor
            Dim m As Integer = FormMain.LicenseRegist(DialogLicensePassCode.TextBoxPassword.Text)
            If m = 0 Then
                MessageBox.Show(My.Resources.AboutLicenseRes0, "License", MessageBoxButtons.OK, MessageBoxIcon.Information)
                LabelLicense.Text = FormMain.mLicense.LicenseText
                result = True
            End If
            If m = 1 Then
                MessageBox.Show(My.Resources.AboutLicenseRes1, "License", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m = 2 Then
                MessageBox.Show(My.Resources.AboutLicenseRes2, "License", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m = -1 Then
                MessageBox.Show(My.Resources.AboutLicenseResM1, "License", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The cursor is reset inside this branch because the wait cursor is set only after the
            ' passcode is confirmed.
            Cursor.Current = Cursors.Default
        End If
        Return result
    End Function

    ''' <summary>
    ''' Shows this form non-modally behind the passcode prompt and closes it whatever the outcome;
    ''' on success the extra message appears after the form is closed.
    ''' </summary>
    Public Function LicenseMode() As Boolean
        Me.Show()
        If LicenseUpdate() Then
            Me.Close()
            MessageBox.Show(My.Resources.AboutString1, "License", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        End If
        Me.Close()
        Return False
    End Function
End Class
