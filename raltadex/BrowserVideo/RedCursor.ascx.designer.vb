Option Strict Off
Option Explicit On

Namespace BrowserVideo
Partial Public Class RedCursor
	Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents CursorIcon As System.Windows.Forms.PictureBox 'NOTE: The following procedure is required by the Windows Form Designer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RedCursor))
        Me.CursorIcon = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'CursorIcon
        '
        Me.CursorIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CursorIcon.Image = CType(resources.GetObject("CursorIcon.Image"), System.Drawing.Image)
        Me.CursorIcon.Location = New System.Drawing.Point(8, 24)
        Me.CursorIcon.Name = "CursorIcon"
        Me.CursorIcon.Size = New System.Drawing.Size(9, 9)
        Me.CursorIcon.TabIndex = 0
        Me.CursorIcon.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'RedCursor
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CursorIcon})
        Me.Name = "RedCursor"
        Me.Size = New System.Drawing.Size(800, 32)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
End Namespace
