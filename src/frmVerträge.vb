''' <summary>
''' Loads Verträge.xml from the working directory into the DataSet, binds the grid to it and runs
''' the 30-day check behind a splash form. The DataSet is saved back on close. Any row change
''' invalidates Panel1, whose Paint redraws the chart from the same DataSet.
''' </summary>
Public Class frmVerträge
  Private Verträge1 As New Verträge

  Private Sub frmVerträge_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    If IO.File.Exists("Verträge.xml") Then DsVerträge1.ReadXml("Verträge.xml")
    DataGridView1.DataSource = DsVerträge1.dtVerträge
    AddHandler DsVerträge1.dtVerträge.RowChanged, Sub() Panel1.Invalidate()
    Dim splash As New frmlittleslash
    splash.Show()
    Verträge1.Verträgeprüfen(New TimeSpan(30, 0, 0, 0), DsVerträge1)
    splash.Close()
  End Sub

  Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
    Verträge1.Vertraganlegen(DsVerträge1)
  End Sub

  Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel1.Paint
    Verträge1.GrafikZeichnen(DsVerträge1, e.Graphics, Panel1.Width - 150, New Point(10, 0))
  End Sub

  Private Sub frmVerträge_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
    ' Commits a cell still being edited, which would otherwise be missing from the saved file.
    DataGridView1.EndEdit()
    DsVerträge1.WriteXml("Verträge.xml")
  End Sub
End Class
