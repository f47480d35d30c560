Public Class FPreinscritas

    ''' <summary>
    ''' lista trae un ListViewItem por materia preinscrita, en su color; se muestran copias para
    ''' que la misma lista sirva cada vez que se abre la ventana.
    ''' </summary>
    Public Sub New(ByVal lista As ArrayList)
        InitializeComponent()
        For Each item As ListViewItem In lista
            Me.lv_preinscritas.Items.Add(CType(item.Clone(), ListViewItem))
        Next
    End Sub

End Class
