Imports raltadex.Application

''' <summary>
''' Lists the layers of the current layout; Ok raises LayerSelected with the one picked. The list is
''' filled again each time the dialog is shown, so it follows a change of layout.
''' </summary>
Public Class LayoutChooser

    Public Event LayerSelected(ByVal l As raltadex.Layout.Layer)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub LayoutChooser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim layers As IEnumerator = ApplicationProxy.GetInstance().DefaultLayout.current.GetEnumerator

        LayoutChooserListBox1.Items.Clear()
        While layers.MoveNext
            LayoutChooserListBox1.Items.Add(layers.Current)
        End While
    End Sub

    Private Sub LayoutChooserButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutChooserButton1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Without a layer picked the dialog stays open. The layer handed over is the layout's own.
    ''' </summary>
    Private Sub LayoutChooserButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutChooserButton2.Click, LayoutChooserListBox1.DoubleClick
        If IsNothing(LayoutChooserListBox1.SelectedItem) Then Exit Sub
        Me.Close()
        RaiseEvent LayerSelected(CType(LayoutChooserListBox1.SelectedItem, raltadex.Layout.Layer))
    End Sub

End Class
