Namespace BrowserVideo
Partial Public Class BrowserVideo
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BrowserVideo))
        Me.Timeline1 = New raltadex.BrowserVideo.Timeline
        Me.Cursor1 = New raltadex.BrowserVideo.GreatCursor
        Me.Timeline2 = New raltadex.BrowserVideo.Timeline
        Me.RedCursor1 = New raltadex.BrowserVideo.RedCursor
        Me.Timeline3 = New raltadex.BrowserVideo.Timeline
        Me.Timeline4 = New raltadex.BrowserVideo.Timeline
        Me.Timeline5 = New raltadex.BrowserVideo.Timeline
        Me.CurrentTime_Label = New System.Windows.Forms.Label
        Me.EndTime_Label = New System.Windows.Forms.Label
        Me.CursorMovesTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Timeline1
        '
        Me.Timeline1.AllowDrop = True
        Me.Timeline1.BackColor = System.Drawing.Color.Transparent
        Me.Timeline1.BeginTime = 0
        Me.Timeline1.CursorIconsDisplayed = False
        Me.Timeline1.EndTime = 10
        Me.Timeline1.Location = New System.Drawing.Point(0, 76)
        Me.Timeline1.Name = "Timeline1"
        Me.Timeline1.NumTicks = 8
        Me.Timeline1.Size = New System.Drawing.Size(680, 16)
        Me.Timeline1.TabIndex = 0
        Me.Timeline1.TimeDisplayed = False
        '
        'Cursor1
        '
        Me.Cursor1.BackColor = System.Drawing.Color.Transparent
        Me.Cursor1.BeginTime = 0
        Me.Cursor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cursor1.EndTime = 0
        Me.Cursor1.Location = New System.Drawing.Point(0, 0)
        Me.Cursor1.maxValue = 10
        Me.Cursor1.minValue = 0
        Me.Cursor1.Name = "Cursor1"
        Me.Cursor1.Size = New System.Drawing.Size(48, 104)
        Me.Cursor1.TabIndex = 1
        Me.Cursor1.Value = 5
        '
        'Timeline2
        '
        Me.Timeline2.BackColor = System.Drawing.Color.Transparent
        Me.Timeline2.BeginTime = 0
        Me.Timeline2.CursorIconsDisplayed = False
        Me.Timeline2.EndTime = 10
        Me.Timeline2.Location = New System.Drawing.Point(0, 22)
        Me.Timeline2.Name = "Timeline2"
        Me.Timeline2.NumTicks = 8
        Me.Timeline2.Size = New System.Drawing.Size(680, 13)
        Me.Timeline2.TabIndex = 4
        Me.Timeline2.TimeDisplayed = False
        '
        'RedCursor1
        '
        Me.RedCursor1.BeginTime = 0
        Me.RedCursor1.EndTime = 0
        Me.RedCursor1.Location = New System.Drawing.Point(424, 80)
        Me.RedCursor1.maxValue = 10
        Me.RedCursor1.minValue = 0
        Me.RedCursor1.Name = "RedCursor1"
        Me.RedCursor1.ShowMe = True
        Me.RedCursor1.Size = New System.Drawing.Size(32, 32)
        Me.RedCursor1.TabIndex = 5
        Me.RedCursor1.Value = 5
        Me.RedCursor1.Visible = False
        '
        'Timeline3
        '
        Me.Timeline3.BackColor = System.Drawing.Color.Transparent
        Me.Timeline3.BeginTime = 0
        Me.Timeline3.CursorIconsDisplayed = False
        Me.Timeline3.EndTime = 0
        Me.Timeline3.Location = New System.Drawing.Point(0, 58)
        Me.Timeline3.Name = "Timeline3"
        Me.Timeline3.NumTicks = 8
        Me.Timeline3.Size = New System.Drawing.Size(680, 13)
        Me.Timeline3.TabIndex = 6
        Me.Timeline3.TimeDisplayed = False
        '
        'Timeline4
        '
        Me.Timeline4.BackColor = System.Drawing.Color.Transparent
        Me.Timeline4.BeginTime = 0
        Me.Timeline4.CursorIconsDisplayed = False
        Me.Timeline4.EndTime = 0
        Me.Timeline4.Location = New System.Drawing.Point(0, 40)
        Me.Timeline4.Name = "Timeline4"
        Me.Timeline4.NumTicks = 8
        Me.Timeline4.Size = New System.Drawing.Size(680, 13)
        Me.Timeline4.TabIndex = 7
        Me.Timeline4.TimeDisplayed = False
        '
        'Timeline5
        '
        Me.Timeline5.BackColor = System.Drawing.Color.Transparent
        Me.Timeline5.BeginTime = 0
        Me.Timeline5.CursorIconsDisplayed = False
        Me.Timeline5.EndTime = 10
        Me.Timeline5.Location = New System.Drawing.Point(0, 4)
        Me.Timeline5.Name = "Timeline5"
        Me.Timeline5.NumTicks = 8
        Me.Timeline5.Size = New System.Drawing.Size(680, 13)
        Me.Timeline5.TabIndex = 8
        Me.Timeline5.TimeDisplayed = False
        '
        'CurrentTime_Label
        '
        Me.CurrentTime_Label.BackColor = System.Drawing.Color.Transparent
        Me.CurrentTime_Label.Location = New System.Drawing.Point(72, 100)
        Me.CurrentTime_Label.Name = "CurrentTime_Label"
        Me.CurrentTime_Label.Size = New System.Drawing.Size(72, 16)
        Me.CurrentTime_Label.TabIndex = 9
        '
        'EndTime_Label
        '
        Me.EndTime_Label.BackColor = System.Drawing.Color.Transparent
        Me.EndTime_Label.Location = New System.Drawing.Point(544, 100)
        Me.EndTime_Label.Name = "EndTime_Label"
        Me.EndTime_Label.Size = New System.Drawing.Size(72, 16)
        Me.EndTime_Label.TabIndex = 10
        '
        'CursorMovesTimer
        '
        Me.CursorMovesTimer.Interval = 500
        '
        'BrowserVideo
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.EndTime_Label)
        Me.Controls.Add(Me.CurrentTime_Label)
        Me.Controls.Add(Me.Cursor1)
        Me.Controls.Add(Me.Timeline5)
        Me.Controls.Add(Me.Timeline4)
        Me.Controls.Add(Me.Timeline3)
        Me.Controls.Add(Me.Timeline2)
        Me.Controls.Add(Me.RedCursor1)
        Me.Controls.Add(Me.Timeline1)
        Me.Name = "BrowserVideo"
        Me.Size = New System.Drawing.Size(680, 120)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timeline1 As Timeline
    Friend WithEvents Cursor1 As GreatCursor
    Friend WithEvents Timeline2 As Timeline
    Friend WithEvents RedCursor1 As RedCursor
    Friend WithEvents Timeline3 As Timeline
    Friend WithEvents Timeline4 As Timeline
    Friend WithEvents Timeline5 As Timeline
    Friend WithEvents CurrentTime_Label As System.Windows.Forms.Label
    Friend WithEvents EndTime_Label As System.Windows.Forms.Label
    Friend WithEvents CursorMovesTimer As System.Windows.Forms.Timer

End Class
End Namespace
