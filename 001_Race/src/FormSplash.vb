''' <summary>
''' Keeps the splash form painted while the program is busy. On load, on first show and on each
''' LabelStat text change, it repaints and pumps pending window messages with Application.DoEvents.
''' Label1_TextChanged does the same but has no Handles clause.
''' </summary>
Public Class FormSplash

    Private Sub FormSplash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub FormSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub Label1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub LabelStat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelStat.TextChanged
        Me.Refresh()
        Application.DoEvents()
    End Sub
End Class
