''' <summary>
''' Runs the form end to end in a new temporary working directory. It writes an XML file with two
''' contracts, opens the form and expects no message, because both notice dates are in the past.
''' Then it adds a contract with the button, closes the form and reopens it.
''' </summary>
Public Class frmVerträgeTests
  <Fact> Public Sub VerträgeWerdenGelesenAngelegtUndBeimSchließenGespeichert()
    ' The form uses the relative path Verträge.xml, so a random folder keeps runs apart.
    Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Dim Vertrag = "<dtVerträge><Bezeichnung>{0}</Bezeichnung><Vertragsbeginn>2020-01-01</Vertragsbeginn><Vertragsende>2030-01-01</Vertragsende><Kündigungsdatum>2020-06-30</Kündigungsdatum><Monatskosten>9.5</Monatskosten></dtVerträge>"
    IO.File.WriteAllText("Verträge.xml", "<dsVerträge>" & String.Format(Vertrag, "Miete") & String.Format(Vertrag, "Strom") & "</dsVerträge>")
    Dim frm As New frmVerträge
    Assert.Equal(0, Zählen(AddressOf frm.Show))
    Dim grid = frm.Controls.OfType(Of DataGridView).Single()
    Assert.Equal({"Miete", "Strom"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Bezeichnung").Value)))
    frm.Controls.OfType(Of Button).Single().PerformClick()
    Assert.Equal("Bitte angeben", grid.Rows(2).Cells("Bezeichnung").Value)
    ' Closing raises FormClosed, which writes all three rows to the file.
    frm.Close()
    ' The new contract can be cancelled today: the check at the next start reports it alone.
    Dim frm2 As New frmVerträge
    Assert.Equal(1, Zählen(AddressOf frm2.Show))
    Assert.Equal(3, frm2.Controls.OfType(Of DataGridView).Single().Rows.Count)
    frm2.Close()
  End Sub
End Class
