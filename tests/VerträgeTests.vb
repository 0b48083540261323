<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Meldungen
  ' Closes every modal form that opens while aktion runs (under Mono a MsgBox is one) and counts them.
  Function Zählen(ByVal aktion As Action) As Integer
    ' A set, so a form still open at the next tick is counted only once.
    Dim gezählt As New HashSet(Of Form)
    Dim t As New Timer With {.Interval = 100}
    AddHandler t.Tick, Sub()
                         ' Tick runs on the UI thread while a modal loop inside aktion pumps
                         ' messages. ToArray takes a snapshot first, because closing forms changes
                         ' OpenForms during enumeration.
                         For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal).ToArray()
                           gezählt.Add(f)
                           f.Close()
                         Next
                       End Sub
    t.Start()
    aktion()
    t.Stop()
    Return gezählt.Count
  End Function
End Module

Public Class VerträgeTests
  ''' <summary>
  ''' xUnit builds a new instance for every test, so each test starts with an empty table.
  ''' </summary>
  Private ReadOnly Verträge1 As New Verträge
  Private ReadOnly DsVerträge1 As New dsVerträge

  Private Sub Vertrag(ByVal Beginn As DateTime, ByVal Ende As DateTime, ByVal Kündigung As DateTime)
    ' Replaces the default dates that Vertraganlegen sets, as checked in the first test.
    Dim row = Verträge1.Vertraganlegen(DsVerträge1)
    row.Vertragsbeginn = Beginn
    row.Vertragsende = Ende
    row.Kündigungsdatum = Kündigung
  End Sub

  <Fact> Public Sub VertraganlegenFügtVertragMitVorgabenHinzu()
    Dim row = Verträge1.Vertraganlegen(DsVerträge1)
    Assert.Same(row, DsVerträge1.dtVerträge.Rows(0))
    Assert.Equal("Bitte angeben", row.Bezeichnung)
    Assert.Equal({Today, Today, Today}, {row.Vertragsbeginn, row.Vertragsende, row.Kündigungsdatum})
    Assert.Equal(0D, row.Monatskosten)
  End Sub

  <Fact> Public Sub GrafikZeichnenZeichnetBalkenNachBeginn()
    Vertrag(#1/1/2021#, #1/1/2024#, Today)
    Vertrag(#1/1/2020#, #12/31/2020#, Today)
    Using bmp As New Bitmap(700, 120), g = Graphics.FromImage(bmp)
      Verträge1.GrafikZeichnen(DsVerträge1, g, 600, New Point(10, 5))
      ' 1461 days on 600 px: the later contract starts 366 days in, at x 150 + 10.
      Assert.Equal(Color.LightBlue.ToArgb(), bmp.GetPixel(15, 5 + 30 - 10).ToArgb())
      ' In the row at y 65, x 157 lies just before 160 and is still unpainted, with ARGB 0 on the
      ' new bitmap. x 163 lies just after it and is Khaki. So the contract added first, which
      ' starts later, is drawn from its own start.
      Assert.Equal(0, bmp.GetPixel(157, 5 + 50 + 10).ToArgb())
      Assert.Equal(Color.Khaki.ToArgb(), bmp.GetPixel(163, 5 + 50 + 10).ToArgb())
    End Using
  End Sub

  <Fact> Public Sub GrafikZeichnenOhneVerträgeZeichnetNichts()
    Using bmp As New Bitmap(50, 50), g = Graphics.FromImage(bmp)
      Verträge1.GrafikZeichnen(DsVerträge1, g, 40, Point.Empty)
      ' Index i covers all 2500 pixels: i Mod 50 is x and i \ 50 is y, so 2499 maps to (49, 49).
      Assert.DoesNotContain(Enumerable.Range(0, 2500), Function(i) bmp.GetPixel(i Mod 50, i \ 50).ToArgb() <> 0)
    End Using
  End Sub

  <Fact> Public Sub VerträgeprüfenMeldetNurVerträgeInnerhalbDesZeitraums()
    Dim Ergebnis As Boolean
    Vertrag(Today, Today, Today.AddDays(-1))
    Vertrag(Today, Today, Today.AddDays(30))
    ' With a 30-day window, a date already past and a date exactly 30 days ahead produce no
    ' message and the result False.
    Assert.Equal(0, Zählen(Sub() Ergebnis = Verträge1.Verträgeprüfen(TimeSpan.FromDays(30), DsVerträge1)))
    Assert.False(Ergebnis)
    Vertrag(Today, Today, Today.AddDays(29))
    ' Only the date 29 days ahead is reported: one message, result True.
    Assert.Equal(1, Zählen(Sub() Ergebnis = Verträge1.Verträgeprüfen(TimeSpan.FromDays(30), DsVerträge1)))
    Assert.True(Ergebnis)
  End Sub
End Class
