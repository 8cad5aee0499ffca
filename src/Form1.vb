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
    ' Move onto the first record so its attributes, one per field, can name the columns.
    csvReader.Read()
    Dim table As New DataTable()
    Dim i As Integer = 0
    While i < csvReader.AttributeCount
      csvReader.MoveToAttribute(i)
      Dim column As New DataColumn(csvReader.Name, GetType(String))
      table.Columns.Add(column)
      i = i + 1
    End While
    csvReader.MoveToElement()
    ' Do...Loop While keeps the record already read by the first Read; a plain While loop would
    ' skip it.
    Do
      Dim row As DataRow = table.NewRow()
      i = 0
      While i < csvReader.AttributeCount
        ' Columns come only from the first record, so every record needs at most that many fields.
        row.Item(i) = csvReader(i).ToString()
        i = i + 1
      End While
      table.Rows.Add(row)
    Loop While csvReader.Read()
    csvReader.Close()
    dataGrid1.DataSource = table
  End Sub 'ButtonLoadCsv_Click

  Private Sub ButtonReadXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadXml.Click
    Dim csvReader As New XmlCsvReader("employees.csv", hasHeader.Checked)
    csvReader.CsvColumnPrefix = colPrefix.Text
    csvReader.Read()
    Dim ds As New DataSet()
    ds.ReadXml(csvReader, XmlReadMode.InferSchema)
    csvReader.Close()
    dataGrid1.DataSource = ds.Tables(0)
  End Sub 'ButtonReadXml_Click
End Class 'Form1
