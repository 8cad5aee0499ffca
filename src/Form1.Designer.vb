Partial Public Class Form1
  Inherits System.Windows.Forms.Form

  Friend WithEvents label1 As System.Windows.Forms.Label
  Friend WithEvents colPrefix As System.Windows.Forms.TextBox
  Friend WithEvents ButtonReadXml As System.Windows.Forms.Button
  Friend WithEvents hasHeader As System.Windows.Forms.CheckBox
  Friend WithEvents dataGrid1 As System.Windows.Forms.DataGrid
  Friend WithEvents ButtonLoadCsv As System.Windows.Forms.Button

  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Form1 overrides dispose to clean up the component list.
  ''' </summary>
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub 'Dispose

  ''' <summary>
  ''' Required method for Designer support - do not modify
  ''' the contents of this method with the code editor.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.label1 = New System.Windows.Forms.Label
    Me.colPrefix = New System.Windows.Forms.TextBox
    Me.hasHeader = New System.Windows.Forms.CheckBox
    Me.dataGrid1 = New System.Windows.Forms.DataGrid
    Me.ButtonLoadCsv = New System.Windows.Forms.Button
    Me.ButtonReadXml = New System.Windows.Forms.Button
    CType(Me.dataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'label1
    '
    Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.label1.Location = New System.Drawing.Point(200, 160)
    Me.label1.Name = "label1"
    Me.label1.Size = New System.Drawing.Size(88, 20)
    Me.label1.TabIndex = 9
    Me.label1.Text = "Column Prefix"
    Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'colPrefix
    '
    Me.colPrefix.Location = New System.Drawing.Point(288, 160)
    Me.colPrefix.Name = "colPrefix"
    Me.colPrefix.Size = New System.Drawing.Size(96, 20)
    Me.colPrefix.TabIndex = 8
    Me.colPrefix.Text = "Column"
    '
    'hasHeader
    '
    Me.hasHeader.Checked = True
    Me.hasHeader.CheckState = System.Windows.Forms.CheckState.Checked
    Me.hasHeader.Location = New System.Drawing.Point(8, 160)
    Me.hasHeader.Name = "hasHeader"
    Me.hasHeader.Size = New System.Drawing.Size(168, 16)
    Me.hasHeader.TabIndex = 7
    Me.hasHeader.Text = "Consider first row as header"
    '
    'dataGrid1
    '
    Me.dataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
    Me.dataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
    Me.dataGrid1.BackgroundColor = System.Drawing.Color.LightGray
    Me.dataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
    Me.dataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
    Me.dataGrid1.CaptionVisible = False
    Me.dataGrid1.DataMember = ""
    Me.dataGrid1.FlatMode = True
    Me.dataGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!)
    Me.dataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
    Me.dataGrid1.GridLineColor = System.Drawing.Color.Gainsboro
    Me.dataGrid1.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
    Me.dataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
    Me.dataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.dataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
    Me.dataGrid1.LinkColor = System.Drawing.Color.Teal
    Me.dataGrid1.Location = New System.Drawing.Point(8, 8)
    Me.dataGrid1.Name = "dataGrid1"
    Me.dataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
    Me.dataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
    Me.dataGrid1.ReadOnly = True
    Me.dataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
    Me.dataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
    Me.dataGrid1.Size = New System.Drawing.Size(376, 136)
    Me.dataGrid1.TabIndex = 6
    '
    'ButtonLoadCsv
    '
    Me.ButtonLoadCsv.Location = New System.Drawing.Point(392, 8)
    Me.ButtonLoadCsv.Name = "ButtonLoadCsv"
    Me.ButtonLoadCsv.Size = New System.Drawing.Size(88, 23)
    Me.ButtonLoadCsv.TabIndex = 5
    Me.ButtonLoadCsv.Text = "Load CSV..."
    '
    'ButtonReadXml
    '
    Me.ButtonReadXml.Location = New System.Drawing.Point(392, 48)
    Me.ButtonReadXml.Name = "ButtonReadXml"
    Me.ButtonReadXml.Size = New System.Drawing.Size(88, 23)
    Me.ButtonReadXml.TabIndex = 10
    Me.ButtonReadXml.Text = "Use ReadXml"
    '
    'Form1
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(490, 191)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButtonReadXml, Me.label1, Me.colPrefix, Me.hasHeader, Me.dataGrid1, Me.ButtonLoadCsv})
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.Name = "Form1"
    Me.Text = "Reading CSV Files..."
    CType(Me.dataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub 'InitializeComponent

End Class 'Form1
