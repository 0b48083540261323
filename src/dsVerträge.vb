''' <summary>
''' Typed DataSet of the contracts, written by hand in the shape of a generated one.
''' </summary>
Public Class dsVerträge
  Inherits DataSet

  ''' <summary>
  ''' Created once per DataSet, and the constructor adds this same instance to Tables, so ReadXml
  ''' and WriteXml fill and save the very table the typed code reads.
  ''' </summary>
  Public ReadOnly Property dtVerträge As New dtVerträgeDataTable

  Public Sub New()
    DataSetName = "dsVerträge"
    ' DataSetName and TableName become the XML element names: ReadXml maps dtVerträge elements
    ' under dsVerträge into this table, so renaming either stops existing files from loading into
    ' it.
    Tables.Add(dtVerträge)
  End Sub

  Public Class dtVerträgeDataTable
    Inherits DataTable

    Public Sub New()
      TableName = "dtVerträge"
      ' ReadXml converts element text by these column types, e.g. 2020-01-01 to DateTime and 9.5
      ' to Decimal.
      Columns.Add("Bezeichnung", GetType(String))
      Columns.Add("Vertragspartner", GetType(String))
      Columns.Add("Vertragsbeginn", GetType(DateTime))
      Columns.Add("Vertragsende", GetType(DateTime))
      Columns.Add("Kündigungsdatum", GetType(DateTime))
      Columns.Add("Monatskosten", GetType(Decimal))
    End Sub

    Public Function NewdtVerträgeRow() As dtVerträgeRow
      ' This cast works because NewRowFromBuilder is overridden.
      Return CType(NewRow(), dtVerträgeRow)
    End Function

    Public Sub AdddtVerträgeRow(ByVal row As dtVerträgeRow)
      Rows.Add(row)
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      ' DataTable calls this for each new row, including rows loaded by ReadXml, so every row is a
      ' dtVerträgeRow.
      Return New dtVerträgeRow(builder)
    End Function
  End Class

  Public Class dtVerträgeRow
    Inherits DataRow

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
    End Sub

    Public Property Bezeichnung As String
      Get
        ' If the column holds DBNull, for example because the element is missing from the XML,
        ' this cast throws InvalidCastException.
        Return CType(Me("Bezeichnung"), String)
      End Get
      Set(ByVal value As String)
        Me("Bezeichnung") = value
      End Set
    End Property

    Public Property Vertragsbeginn As DateTime
      Get
        Return CType(Me("Vertragsbeginn"), DateTime)
      End Get
      Set(ByVal value As DateTime)
        Me("Vertragsbeginn") = value
      End Set
    End Property

    Public Property Vertragsende As DateTime
      Get
        Return CType(Me("Vertragsende"), DateTime)
      End Get
      Set(ByVal value As DateTime)
        Me("Vertragsende") = value
      End Set
    End Property

    Public Property Kündigungsdatum As DateTime
      Get
        Return CType(Me("Kündigungsdatum"), DateTime)
      End Get
      Set(ByVal value As DateTime)
        Me("Kündigungsdatum") = value
      End Set
    End Property

    Public Property Monatskosten As Decimal
      Get
        Return CType(Me("Monatskosten"), Decimal)
      End Get
      Set(ByVal value As Decimal)
        Me("Monatskosten") = value
      End Set
    End Property
  End Class
End Class
