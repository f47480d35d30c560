Public Class FPreinscritas

    ''' <summary>
    ''' lista trae un ListViewItem por materia preinscrita, en su color; se muestran copias para
    ''' que la misma lista sirva cada vez que se abre la ventana.
    ''' </summary>
    Public Sub New(ByVal lista As ArrayList)
        InitializeComponent()
        For Each item As ListViewItem In lista
            Me.lv_preinscritas.Items.Add(New ListViewItem(New String() {item.Text, item.SubItems(1).Text})).BackColor = item.BackColor
        Next
    End Sub

End Class
