''' <summary>
''' Collects a start and end date, defaulting to the first of the current month through today. OK
''' copies both pickers into the public fields and sets bOK; Cancel leaves bOK False, so callers
''' check it before reading the dates.
''' </summary>
Public Class frmSelExportDate
    Public date1value As Date
    Public date2value As Date
    Public bOK As Boolean = False
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        date1value = date1.Value
        date2value = date2.Value
        bOK = True
        Me.Close()
    End Sub

    Private Sub frmSelExportDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        date2.Value = DateTime.Now.Date
        date1.Value = CDate(date2.Value.ToString("yyyy-MM-01"))
    End Sub
End Class
