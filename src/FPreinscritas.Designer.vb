<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPreinscritas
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
        Me.lv_preinscritas = New System.Windows.Forms.ListView
        Me.ch_clave = New System.Windows.Forms.ColumnHeader
        Me.ch_materia = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'lv_preinscritas
        '
        Me.lv_preinscritas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ch_clave, Me.ch_materia})
        Me.lv_preinscritas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv_preinscritas.FullRowSelect = True
        Me.lv_preinscritas.Name = "lv_preinscritas"
        Me.lv_preinscritas.TabIndex = 0
        Me.lv_preinscritas.View = System.Windows.Forms.View.Details
        '
        'ch_clave
        '
        Me.ch_clave.Text = "Clave"
        Me.ch_clave.Width = 80
        '
        'ch_materia
        '
        Me.ch_materia.Text = "Materia"
        Me.ch_materia.Width = 300
        '
        'FPreinscritas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.Add(Me.lv_preinscritas)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FPreinscritas"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Materias Pre-Inscritas"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lv_preinscritas As System.Windows.Forms.ListView
    Friend WithEvents ch_clave As System.Windows.Forms.ColumnHeader
    Friend WithEvents ch_materia As System.Windows.Forms.ColumnHeader
End Class
