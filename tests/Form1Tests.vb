''' <summary>
''' Form1's jobs, clicked as a user would on the shipped employees.csv, and the reader's rules.
''' </summary>
Public Class Form1Tests

  ''' <summary>
  ''' Shows Form1 on the shipped file or on csv, sets its header box and prefix, clicks a button and
  ''' reads back the grid's table.
  ''' </summary>
  Private Shared Function ClickButton(ByVal button As String, ByVal header As Boolean, ByVal prefix As String, Optional ByVal csv As String = Nothing) As DataTable
    Environment.CurrentDirectory = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    If csv IsNot Nothing Then
      Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "csv")).FullName
      File.WriteAllText("employees.csv", csv)
    End If
    Using form As New Form1()
      form.Show()
      CType(form.Controls("hasHeader"), CheckBox).Checked = header
      form.Controls("colPrefix").Text = prefix
      CType(form.Controls(button), Button).PerformClick()
      Return CType(CType(form.Controls("dataGrid1"), DataGrid).DataSource, DataTable)
    End Using
  End Function 'ClickButton

  ''' <summary>
  ''' The shipped file's records, read under its header's names.
  ''' </summary>
  Private Shared Sub AssertEmployees(ByVal table As DataTable)
    Assert.Equal(4, table.Rows.Count)
    Assert.Equal("Moreau", table.Rows(0)("LastName"))
    Assert.Equal("Manager, Sales", table.Rows(1)("Title"))
    Assert.Equal("Brno", table.Rows(3)("City"))
  End Sub 'AssertEmployees

  <Fact>
  Public Sub LoadCsvTakesColumnNamesFromHeader()
    Dim table As DataTable = ClickButton("ButtonLoadCsv", True, "Column")
    Assert.Equal("EmployeeID,LastName,FirstName,Title,City", String.Join(",", table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
    AssertEmployees(table)
    table = ClickButton("ButtonLoadCsv", True, "F", "A" & vbLf & "1" & vbLf & "2,3")
    Assert.Equal("3", table.Rows(1)("F2"))
  End Sub 'LoadCsvTakesColumnNamesFromHeader

  <Fact>
  Public Sub LoadCsvWithoutHeaderNumbersThePrefix()
    Dim table As DataTable = ClickButton("ButtonLoadCsv", False, "Field")
    Assert.Equal("Field1,Field2,Field3,Field4,Field5", String.Join(",", table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
    Assert.Equal(5, table.Rows.Count)
    Assert.Equal("EmployeeID", table.Rows(0)("Field1"))
    Assert.Equal("Novak", table.Rows(4)("Field2"))
  End Sub 'LoadCsvWithoutHeaderNumbersThePrefix

  <Fact>
  Public Sub UseReadXmlLoadsEveryRecord()
    Dim table As DataTable = ClickButton("ButtonReadXml", True, "Column")
    Assert.Equal("row", table.TableName)
    AssertEmployees(table)
  End Sub 'UseReadXmlLoadsEveryRecord

  <Fact>
  Public Sub QuotedFieldKeepsCommaAndDoubledQuote()
    Dim file As String = Path.GetTempFileName()
    System.IO.File.WriteAllText(file, "a,""b, """"c"""""",")
    Dim reader As New XmlCsvReader(file, False)
    reader.Read()
    Assert.Equal(3, reader.AttributeCount)
    Assert.Equal("a", reader(0))
    Assert.Equal("b, ""c""", reader(1))
    Assert.Equal("", reader(2))
    Assert.False(reader.Read())
    Assert.True(reader.EOF)
    reader.Close()
  End Sub 'QuotedFieldKeepsCommaAndDoubledQuote
End Class 'Form1Tests
