' Lets the user choose a copy count and an installed printer, saving the printer's list position
' in application settings on OK. The Shown handler defaults copies to the first entry and fills
' the printer list only while nothing is selected, so a reopened dialog keeps its earlier choice;
' callers read GetCopies and GetPrinterName afterwards.
Imports System.Windows.Forms

Public Class DialogCopies
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Settings.printerID = ComboBoxPrnter.SelectedIndex
        My.Settings.Save()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogCopies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If ComboBoxCopies.SelectedIndex = -1 Then
            ComboBoxCopies.SelectedIndex = 0
        End If

        If ComboBoxPrnter.SelectedIndex = -1 Then
            ComboBoxPrnter.Items.Clear()
            For Each Printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                ComboBoxPrnter.Items.Add(Printer)
            Next
            ' A saved index beyond the current printer count leaves nothing selected, so
            ' GetPrinterName then returns Nothing.
            If My.Settings.printerID < ComboBoxPrnter.Items.Count Then
                ComboBoxPrnter.SelectedIndex = My.Settings.printerID
            End If
        End If
    End Sub

    Function GetCopies() As Integer
        Return ComboBoxCopies.SelectedIndex + 1
    End Function

    Function GetPrinterName() As String
        Return ComboBoxPrnter.SelectedItem
    End Function
End Class
