<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FHorario
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgv_horario = New System.Windows.Forms.DataGridView
        Me.col_hora = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_lunes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_martes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_miercoles = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_jueves = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_viernes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_sabado = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgv_horario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_horario
        '
        Me.dgv_horario.AllowUserToAddRows = False
        Me.dgv_horario.AllowUserToDeleteRows = False
        Me.dgv_horario.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_horario.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_hora, Me.col_lunes, Me.col_martes, Me.col_miercoles, Me.col_jueves, Me.col_viernes, Me.col_sabado})
        Me.dgv_horario.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgv_horario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_horario.Name = "dgv_horario"
        Me.dgv_horario.ReadOnly = True
        Me.dgv_horario.RowHeadersVisible = False
        Me.dgv_horario.TabIndex = 0
        '
        'col_hora
        '
        Me.col_hora.HeaderText = "Hora"
        Me.col_hora.Name = "col_hora"
        Me.col_hora.Width = 90
        '
        'col_lunes
        '
        Me.col_lunes.HeaderText = "Lunes"
        Me.col_lunes.Name = "col_lunes"
        Me.col_lunes.Width = 150
        '
        'col_martes
        '
        Me.col_martes.HeaderText = "Martes"
        Me.col_martes.Name = "col_martes"
        Me.col_martes.Width = 150
        '
        'col_miercoles
        '
        Me.col_miercoles.HeaderText = "Miércoles"
        Me.col_miercoles.Name = "col_miercoles"
        Me.col_miercoles.Width = 150
        '
        'col_jueves
        '
        Me.col_jueves.HeaderText = "Jueves"
        Me.col_jueves.Name = "col_jueves"
        Me.col_jueves.Width = 150
        '
        'col_viernes
        '
        Me.col_viernes.HeaderText = "Viernes"
        Me.col_viernes.Name = "col_viernes"
        Me.col_viernes.Width = 150
        '
        'col_sabado
        '
        Me.col_sabado.HeaderText = "Sábado"
        Me.col_sabado.Name = "col_sabado"
        Me.col_sabado.Width = 150
        '
        'FHorario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.dgv_horario)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FHorario"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Horario"
        CType(Me.dgv_horario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv_horario As System.Windows.Forms.DataGridView
    Friend WithEvents col_hora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_lunes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_martes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_miercoles As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_jueves As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_viernes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_sabado As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
