Option Strict Off
Option Explicit On 

Namespace BrowserVideo
Partial Public Class RangeKey
	Inherits raltadex.BrowserVideo.Key
	
#Region " Windows Form Designer generated code "
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents RgPictureBox As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.RgPictureBox = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'RgPictureBox
        '
        Me.RgPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.RgPictureBox.Name = "RgPictureBox"
        Me.RgPictureBox.Size = New System.Drawing.Size(5, 13)
        Me.RgPictureBox.TabIndex = 1
        Me.RgPictureBox.TabStop = False
        '
        'RangeKey
        '
        Me.Controls.Add(Me.RgPictureBox)
        Me.Name = "RangeKey"
        Me.Controls.SetChildIndex(Me.RgPictureBox, 0)
        Me.ResumeLayout(False)
    End Sub
#End Region
	
End Class
End Namespace
