''' <summary>
''' Manages a typed contract table: it adds rows with placeholder values, draws a timeline chart of
''' all contracts, and warns about cancellation dates that fall soon. GrafikZeichnen maps the span
''' from the earliest start to the latest end onto the given pixel width. It draws one coloured bar
''' per contract in start order, then grey year lines and a green marker for today, all shifted by
''' Offset. GetStift supplies each bar's pen, and the caller disposes it.
''' </summary>
Public Class Verträge
  Public Const Stiftbreite As Integer = 25

  Public Function Vertraganlegen(ByRef dsverträge1 As dsVerträge) As dsVerträge.dtVerträgeRow

    Dim neuerRow As dsVerträge.dtVerträgeRow

    ' All dates default to today, so a fresh row has zero length until the caller edits it.
    neuerRow = dsverträge1.dtVerträge.NewdtVerträgeRow
    neuerRow.Bezeichnung = "Bitte angeben"
    neuerRow.Vertragsbeginn = DateTime.Today
    neuerRow.Vertragsende = DateTime.Today
    neuerRow.Kündigungsdatum = DateTime.Today
    neuerRow.Monatskosten = 0
    dsverträge1.dtVerträge.AdddtVerträgeRow(neuerRow)
    Return neuerRow

  End Function

  Public Sub GrafikZeichnen(ByRef dsverträge1 As dsVerträge, ByRef g As Graphics, ByVal Gbreite As Integer, ByVal Offset As Point)

    If dsverträge1.dtVerträge.Rows.Count = 0 Then Exit Sub
    Dim dvVerträge As New DataView(dsverträge1.dtVerträge)
    dvVerträge.Sort = "Vertragsende desc"
    Dim xstart, xende As Integer, Maßstab As Single, Jahre As Integer, Beginn, Ende As DateTime, Vertragsbezeichnung As String
    ' Sorting by end descending puts the latest end in row 0; the next sort gives the earliest
    ' start, and the loop below then runs in start order.
    Ende = dvVerträge(0)("Vertragsende")
    dvVerträge.Sort = "Vertragsbeginn"
    Beginn = dvVerträge(0)("Vertragsbeginn")
    Dim Gdauer As Integer
    Gdauer = Ende.Subtract(Beginn).Days
    ' Keeps the division defined when every contract starts and ends on the same day.
    If Gdauer = 0 Then Gdauer = 1
    ' Pixels per day; for example, a width of 600 over 300 days gives 2.
    Maßstab = Gbreite / Gdauer
    Dim x, y As Integer, Startdatum, Enddatum As DateTime
    For i = 0 To dvVerträge.Count - 1
      Startdatum = dvVerträge(i)("Vertragsbeginn")
      Enddatum = dvVerträge(i)("Vertragsende")
      Vertragsbezeichnung = dvVerträge(i)("Bezeichnung") & "-" & dvVerträge(i)("Vertragspartner")
      xstart = CInt(Startdatum.Subtract(Beginn).Days * Maßstab)
      ' Each contract gets its own row 20 px apart below a 30 px top margin; the label sits 8 px
      ' above its bar.
      x = i * 20 + 30
      xende = CInt(Enddatum.Subtract(Beginn).Days * Maßstab)
      y = x
      Using Stift As Pen = GetStift(i), Schrift As New Font("Arial", 9.25, FontStyle.Bold, GraphicsUnit.Point)
        g.DrawLine(Stift, xstart + Offset.X, x + Offset.Y, xende + Offset.X, y + Offset.Y)
        g.DrawString(Vertragsbezeichnung, Schrift, Brushes.Black, xstart + Offset.X, x - 8 + Offset.Y)
      End Using
    Next
    ' CInt rounds, so 1095 days gives 3 and the loop draws January 1 of the four following years.
    Jahre = CInt(Ende.Subtract(Beginn).Days / 365)
    Dim Jahr As DateTime
    For i = 0 To Jahre
      Jahr = New DateTime(Beginn.Year + 1 + i, 1, 1)
      xstart = CInt(Jahr.Subtract(Beginn).Days * Maßstab)
      x = dvVerträge.Count * 20 + 30
      xende = 20
      y = xstart
      g.DrawLine(Pens.Gray, xstart + Offset.X, x + Offset.Y, y + Offset.X, xende + Offset.Y)
      Using Schrift As New Font("Arial", 7)
        g.DrawString(Year(Jahr), Schrift, Brushes.Black, xstart - 10 + Offset.X, x + Offset.Y)
      End Using
    Next

    xstart = CInt(DateTime.Today.Subtract(Beginn).Days * Maßstab)
    Dim tx As Integer
    ' The today marker runs 13 px upward from the year-label baseline.
    tx = dvVerträge.Count * 20 + 17
    x = dvVerträge.Count * 20 + 30
    y = xstart
    Using Stift As New Pen(Color.SeaGreen, 3)
      g.DrawLine(Stift, xstart + Offset.X, x + Offset.Y, y + Offset.X, tx + Offset.Y)
    End Using
  End Sub

  Private Function GetStift(ByVal Zähler As Integer) As Pen
    ' Mod 6 is tested first, so indices 0, 6 and 12 get LightBlue, and 8 gets LightYellow.
    If Zähler Mod 6 = 0 Then Return New Pen(Color.LightBlue, Stiftbreite)
    If Zähler Mod 5 = 0 Then Return New Pen(Color.LightCoral, Stiftbreite)
    If Zähler Mod 4 = 0 Then Return New Pen(Color.LightYellow, Stiftbreite)
    If Zähler Mod 3 = 0 Then Return New Pen(Color.White, Stiftbreite)
    If Zähler Mod 2 = 0 Then Return New Pen(Color.LightCyan, Stiftbreite)
    Return New Pen(Color.Khaki, Stiftbreite)
  End Function
  'Schleife durchgehen, ob irgendein Vertrag demnächst kündbar ist.
  Public Function Verträgeprüfen(ByVal Zeitraum As TimeSpan, ByRef dsverträge1 As dsVerträge) As Boolean
    For Each dr As dsVerträge.dtVerträgeRow In dsverträge1.dtVerträge.Rows
      ' Matches dates from today up to the window's end; the function returns True if any contract
      ' matches, otherwise False by default.
      If dr.Kündigungsdatum.Subtract(DateTime.Today) < Zeitraum And dr.Kündigungsdatum.Subtract(DateTime.Today).Days >= 0 Then
        MsgBox("Der Vertrag " & dr.Bezeichnung & " könnte am: " & dr.Kündigungsdatum & " gekündigt werden", MsgBoxStyle.Information)
        Verträgeprüfen = True
      End If
    Next
  End Function
End Class
