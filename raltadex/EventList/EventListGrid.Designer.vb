Namespace EventList
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventListGrid
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.DataGrid1 = New System.Windows.Forms.DataGrid
		Me.Icons = New System.Windows.Forms.ImageList(Me.components)
		CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DataGrid1
		'
		Me.DataGrid1.AlternatingBackColor = System.Drawing.Color.Gainsboro
		Me.DataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.DataGrid1.BackgroundColor = System.Drawing.Color.White
		Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.DataGrid1.CaptionVisible = False
		Me.DataGrid1.DataMember = ""
		Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DataGrid1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DataGrid1.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.DataGrid1.Location = New System.Drawing.Point(0, 0)
		Me.DataGrid1.Name = "DataGrid1"
		Me.DataGrid1.ReadOnly = True
		Me.DataGrid1.RowHeadersVisible = False
		Me.DataGrid1.SelectionBackColor = System.Drawing.Color.Gainsboro
		Me.DataGrid1.Size = New System.Drawing.Size(288, 240)
		Me.DataGrid1.TabIndex = 0
		'
		'Icons
		'
		Me.Icons.ImageSize = New System.Drawing.Size(16, 16)
		Me.Icons.TransparentColor = System.Drawing.Color.Transparent
		'
		'EventListGrid
		'
		Me.AutoScroll = True
		Me.Controls.Add(Me.DataGrid1)
		Me.Name = "EventListGrid"
		Me.Size = New System.Drawing.Size(288, 240)
		CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents Icons As System.Windows.Forms.ImageList

End Class
End Namespace
