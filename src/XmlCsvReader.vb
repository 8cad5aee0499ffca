Namespace Global.XmlNet.VB

  ''' <summary>
  ''' An XmlReader over a CSV file: each line is a record, read as an empty "row" element
  ''' whose attributes are its fields.
  ''' </summary>
  Public Class XmlCsvReader
    Inherits XmlReader

    ''' <summary>
    ''' Opened on the path given to the constructor and read one line per Read; Close closes it.
    ''' </summary>
    Private csvFile As StreamReader
    ' The header line's fields, or Nothing when the names come from CsvColumnPrefix.
    Private headerNames As String()
    ''' <summary>
    ''' The current record's fields, or Nothing before the first Read, after the last and after
    ''' Close. NodeType then reports None and AttributeCount 0.
    ''' </summary>
    Private fields As String()
    ' -1 while on the element, else the index of the current attribute.
    Private attributeIndex As Integer = -1
    ''' <summary>
    ''' True only after ReadAttributeValue; Read, the attribute moves and MoveToElement all clear
    ''' it.
    ''' </summary>
    Private onAttributeValue As Boolean
    Private state As ReadState = ReadState.Initial
    ''' <summary>
    ''' Every name handed out goes through Add, so equal names come back as the same string instance
    ''' from this table.
    ''' </summary>
    Private names As New NameTable()

    ''' <summary>
    ''' Prefix of the column names, numbered from 1, when the file has no header or for fields past it.
    ''' </summary>
    Public Property CsvColumnPrefix As String = "Column"

    Public Sub New(ByVal location As String, ByVal hasHeader As Boolean)
      csvFile = New StreamReader(location)
      ' The header line is consumed here, so the first Read returns the first data line.
      If hasHeader Then headerNames = ParseLine(csvFile.ReadLine())
    End Sub 'New

    Public Overrides Function Read() As Boolean
      Dim line As String = csvFile.ReadLine()
      ' Each Read goes back to the element. A record is one empty element with no end tag, so one
      ' Read covers exactly one line.
      attributeIndex = -1
      onAttributeValue = False
      ' At end of file fields is cleared as well, so NodeType becomes None and no attribute can be
      ' reached.
      If line Is Nothing Then
        fields = Nothing
        state = ReadState.EndOfFile
        Return False
      End If
      fields = ParseLine(line)
      state = ReadState.Interactive
      Return True
    End Function 'Read

    ''' <summary>
    ''' Splits a line at commas outside double quotes; "" inside quotes stands for one quote.
    ''' </summary>
    Private Shared Function ParseLine(ByVal line As String) As String()
      Dim values As New List(Of String)
      Dim field As String = ""
      Dim quoted As Boolean = False
      Dim i As Integer = 0
      While i < line.Length
        Dim c As Char = line(i)
        ' Inside quotes, a quote followed by a quote adds one quote and skips the second. For the
        ' field "b, ""c""" the comma is kept and the result is b, "c". Any other quote only
        ' toggles quoting, wherever it appears.
        If c = """"c AndAlso quoted AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
          field = field & c
          i = i + 1
        ElseIf c = """"c Then
          quoted = Not quoted
        ElseIf c = ","c AndAlso Not quoted Then
          values.Add(field)
          field = ""
        Else
          field = field & c
        End If
        i = i + 1
      End While
      ' The last field is always added, so an empty line gives one empty field and "a,b," gives
      ' three fields, the last one empty.
      values.Add(field)
      Return values.ToArray()
    End Function 'ParseLine

    Private Function AttributeName(ByVal i As Integer) As String
      ' Header names cover only their own indices; later fields fall back to the prefix numbered
      ' from 1. With header "A", prefix "F" and the line "2,3", the names are A and F2.
      If headerNames IsNot Nothing AndAlso i < headerNames.Length Then Return names.Add(headerNames(i))
      Return names.Add(CsvColumnPrefix & (i + 1))
    End Function 'AttributeName

    ''' <summary>
    ''' This is a linear scan in field order, so with duplicate header names the first match wins.
    ''' </summary>
    Private Function IndexOf(ByVal name As String) As Integer
      Dim i As Integer = 0
      While i < AttributeCount
        If AttributeName(i) = name Then Return i
        i = i + 1
      End While
      Return -1
    End Function 'IndexOf

    Public Overrides ReadOnly Property NodeType() As XmlNodeType
      Get
        ' The checks run in this order because on a value node both onAttributeValue and
        ' attributeIndex are set.
        If fields Is Nothing Then Return XmlNodeType.None
        If onAttributeValue Then Return XmlNodeType.Text
        If attributeIndex >= 0 Then Return XmlNodeType.Attribute
        Return XmlNodeType.Element
      End Get
    End Property 'NodeType

    Public Overrides ReadOnly Property LocalName() As String
      Get
        If NodeType = XmlNodeType.Element Then Return names.Add("row")
        If NodeType = XmlNodeType.Attribute Then Return AttributeName(attributeIndex)
        Return String.Empty
      End Get
    End Property 'LocalName

    Public Overrides ReadOnly Property Value() As String
      Get
        ' On an attribute's Text node attributeIndex is still set, so the same field is returned
        ' there too.
        If attributeIndex >= 0 Then Return fields(attributeIndex)
        Return String.Empty
      End Get
    End Property 'Value

    Public Overrides ReadOnly Property Depth() As Integer
      Get
        ' The element is at 0, its attributes at 1 and an attribute's value at 2.
        Return If(onAttributeValue, 2, If(attributeIndex >= 0, 1, 0))
      End Get
    End Property 'Depth

    Public Overrides ReadOnly Property AttributeCount() As Integer
      Get
        If fields Is Nothing Then Return 0
        Return fields.Length
      End Get
    End Property 'AttributeCount

    Public Overrides ReadOnly Property IsEmptyElement() As Boolean
      Get
        ' Every row is empty, so the reader never produces EndElement nodes.
        Return NodeType = XmlNodeType.Element
      End Get
    End Property 'IsEmptyElement

    Public Overrides ReadOnly Property EOF() As Boolean
      Get
        Return state = ReadState.EndOfFile
      End Get
    End Property 'EOF

    Public Overrides ReadOnly Property ReadState() As ReadState
      Get
        Return state
      End Get
    End Property 'ReadState

    Public Overrides ReadOnly Property NameTable() As XmlNameTable
      Get
        Return names
      End Get
    End Property 'NameTable

    Public Overrides ReadOnly Property NamespaceURI() As String
      Get
        Return String.Empty
      End Get
    End Property 'NamespaceURI

    Public Overrides ReadOnly Property Prefix() As String
      Get
        Return String.Empty
      End Get
    End Property 'Prefix

    Public Overrides ReadOnly Property BaseURI() As String
      Get
        Return String.Empty
      End Get
    End Property 'BaseURI

    Public Overrides Function GetAttribute(ByVal i As Integer) As String
      ' There is no range check; a bad index fails on the array itself.
      Return fields(i)
    End Function 'GetAttribute

    Public Overrides Function GetAttribute(ByVal name As String) As String
      Dim i As Integer = IndexOf(name)
      ' An unknown name gives Nothing rather than an exception.
      If i < 0 Then Return Nothing
      Return fields(i)
    End Function 'GetAttribute

    ''' <summary>
    ''' No names carry a namespace, so the namespace argument is ignored.
    ''' </summary>
    Public Overrides Function GetAttribute(ByVal name As String, ByVal namespaceURI As String) As String
      Return GetAttribute(name)
    End Function 'GetAttribute

    Public Overrides Function MoveToAttribute(ByVal name As String) As Boolean
      Dim i As Integer = IndexOf(name)
      If i < 0 Then Return False
      MoveToAttribute(i)
      Return True
    End Function 'MoveToAttribute

    Public Overrides Function MoveToAttribute(ByVal name As String, ByVal ns As String) As Boolean
      Return MoveToAttribute(name)
    End Function 'MoveToAttribute

    Public Overrides Sub MoveToAttribute(ByVal i As Integer)
      ' With no current record AttributeCount is 0, so every index throws here.
      If i < 0 OrElse i >= AttributeCount Then Throw New ArgumentOutOfRangeException("i")
      attributeIndex = i
      onAttributeValue = False
    End Sub 'MoveToAttribute

    Public Overrides Function MoveToFirstAttribute() As Boolean
      If AttributeCount = 0 Then Return False
      MoveToAttribute(0)
      Return True
    End Function 'MoveToFirstAttribute

    Public Overrides Function MoveToNextAttribute() As Boolean
      ' On the element attributeIndex is -1, so this moves to attribute 0, the same as
      ' MoveToFirstAttribute.
      If attributeIndex + 1 >= AttributeCount Then Return False
      MoveToAttribute(attributeIndex + 1)
      Return True
    End Function 'MoveToNextAttribute

    Public Overrides Function MoveToElement() As Boolean
      ' Returns False when the reader is already on the element.
      If attributeIndex < 0 Then Return False
      attributeIndex = -1
      onAttributeValue = False
      Return True
    End Function 'MoveToElement

    ''' <summary>
    ''' Moves onto the current attribute's value, as one Text node.
    ''' </summary>
    Public Overrides Function ReadAttributeValue() As Boolean
      ' Each attribute has a single Text node, so a second call returns False until the reader
      ' moves again.
      If attributeIndex < 0 OrElse onAttributeValue Then Return False
      onAttributeValue = True
      Return True
    End Function 'ReadAttributeValue

    Public Overrides Function LookupNamespace(ByVal prefix As String) As String
      ' The reader has no namespaces, so no prefix resolves.
      Return Nothing
    End Function 'LookupNamespace

    ''' <summary>
    ''' There are no entity references to expand, so this does nothing.
    ''' </summary>
    Public Overrides Sub ResolveEntity()
    End Sub 'ResolveEntity

    Public Overrides Sub Close()
      csvFile.Close()
      ' Clearing fields makes NodeType None and AttributeCount 0 after closing.
      fields = Nothing
      state = ReadState.Closed
    End Sub 'Close
  End Class 'XmlCsvReader

End Namespace 'XmlNet.VB
