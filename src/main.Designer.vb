<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main_Renamed
#Region "Windows Form Designer generated code "
<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
	MyBase.New()
	'This call is required by the Windows Form Designer.
	InitializeComponent()
End Sub
'Form overrides dispose to clean up the component list.
<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
	If Disposing Then
		If Not components Is Nothing Then
			components.Dispose()
		End If
	End If
	MyBase.Dispose(Disposing)
End Sub
'Required by the Windows Form Designer
Private components As System.ComponentModel.IContainer
Public WithEvents WebBrowser1 As WebBrowser
Public WithEvents Command1 As System.Windows.Forms.Button
'NOTE: The following procedure is required by the Windows Form Designer
'It can be modified using the Windows Form Designer.
'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.WebBrowser1 = New WebBrowser()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.TabIndex = 1
        '
        'Command1
        '
        Me.Command1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(800, 30)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "輸入成績"
        '
        'main_Renamed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.Command1)
        Me.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Name = "main_Renamed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "小幫手"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
