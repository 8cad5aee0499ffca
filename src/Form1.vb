' Reads employees.csv through XmlCsvReader and shows the rows in dataGrid1, using the header
' checkbox and column-prefix text from the form. One handler builds the DataTable itself from each
' record's attributes, and the other lets DataSet.ReadXml infer the table.
Imports XmlNet.VB

Public Class Form1

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub 'New

  ''' <summary>
  ''' The main entry point for the application.
  ''' </summary>
  <STAThread()> _
  Shared Sub Main()
    Application.Run(New Form1)
  End Sub 'Main

  Private Sub ButtonLoadCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoadCsv.Click
    Dim csvReader As New XmlCsvReader("employees.csv", hasHeader.Checked)
    csvReader.CsvColumnPrefix = colPrefix.Text
    Dim table As New DataTable()
    Try
      ' The first Read lands on the first record, whose attribute names become the starting
      ' columns.
      csvReader.Read()
      Dim i As Integer = 0
      While i < csvReader.AttributeCount
        csvReader.MoveToAttribute(i)
        Dim column As New DataColumn(csvReader.Name, GetType(String))
        table.Columns.Add(column)
        i = i + 1
      End While
      ' Leaves the attributes and returns to the record node before its values are read by index.
      csvReader.MoveToElement()
      Do
        ' A record longer than the first adds a column for each further field.
        While table.Columns.Count < csvReader.AttributeCount
          csvReader.MoveToAttribute(table.Columns.Count)
          table.Columns.Add(csvReader.Name, GetType(String))
        End While
        Dim row As DataRow = table.NewRow()
        i = 0
        While i < csvReader.AttributeCount
          ' Values are placed by position, so a shorter record leaves its later columns empty.
          row.Item(i) = csvReader(i)
          i = i + 1
        End While
        table.Rows.Add(row)
      Loop While csvReader.Read()
    Finally
      ' Close runs even when reading throws; the grid is bound only after success.
      csvReader.Close()
    End Try
    dataGrid1.DataSource = table
  End Sub 'ButtonLoadCsv_Click

  Private Sub ButtonReadXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadXml.Click
    Dim csvReader As New XmlCsvReader("employees.csv", hasHeader.Checked)
    csvReader.CsvColumnPrefix = colPrefix.Text
    Dim ds As New DataSet()
    Try
      ' ReadXml starts from the record this Read moves to, and the grid shows the first inferred
      ' table.
      csvReader.Read()
      ds.ReadXml(csvReader, XmlReadMode.InferSchema)
    Finally
      csvReader.Close()
    End Try
    dataGrid1.DataSource = ds.Tables(0)
  End Sub 'ButtonReadXml_Click
End Class 'Form1
