<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FEsperar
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
        Me.lab_esperar = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lab_esperar
        '
        Me.lab_esperar.BackColor = System.Drawing.Color.White
        Me.lab_esperar.Enabled = False
        Me.lab_esperar.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_esperar.ForeColor = System.Drawing.Color.Black
        Me.lab_esperar.Location = New System.Drawing.Point(377, 317)
        Me.lab_esperar.Name = "lab_esperar"
        Me.lab_esperar.Size = New System.Drawing.Size(345, 16)
        Me.lab_esperar.TabIndex = 0
        Me.lab_esperar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lab_esperar.Visible = False
        '
        'FEsperar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1099, 651)
        Me.ControlBox = False
        Me.Controls.Add(Me.lab_esperar)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FEsperar"
        Me.Opacity = 0.65
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FEsperar"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lab_esperar As System.Windows.Forms.Label
End Class
