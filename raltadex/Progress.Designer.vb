Partial Public Class Progress
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents PersonalizedButton1 As PersonalizedButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Progress))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.PersonalizedButton1 = New PersonalizedButton
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(128, 16)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(380, 17)
        Me.ProgressBar1.TabIndex = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(16, 8)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(112, 32)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PersonalizedButton1
        '
        Me.PersonalizedButton1.BackColor = System.Drawing.Color.Transparent
        Me.PersonalizedButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PersonalizedButton1.ForeColor = System.Drawing.Color.Transparent
        Me.PersonalizedButton1.Image = CType(resources.GetObject("PersonalizedButton1.Image"), System.Drawing.Image)
        Me.PersonalizedButton1.Location = New System.Drawing.Point(520, 8)
        Me.PersonalizedButton1.Name = "PersonalizedButton1"
        Me.PersonalizedButton1.Size = New System.Drawing.Size(96, 32)
        Me.PersonalizedButton1.TabIndex = 2
        Me.PersonalizedButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Progress
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.PersonalizedButton1)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Name = "Progress"
        Me.Size = New System.Drawing.Size(623, 46)
        Me.ResumeLayout(False)

    End Sub

End Class
