''' <summary>
''' Wait window that shows the caller's message as its title and in a label, with the caller's size
''' and position; on load, paint and show it calls Update on the label so the label redraws
''' immediately instead of waiting for queued paint messages.
''' </summary>
Public Class FEsperar
    ''' <summary>
    ''' Keeps the message so the Paint and Shown handlers can write it back into the label.
    ''' </summary>
    Private texto As String = ""

    Public Sub New(ByVal texto As String, ByVal tam As Size, ByVal pos As Point)
        InitializeComponent()
        Me.Size = tam
        Me.Location = pos
        Me.Text = texto
        Me.texto = texto
        Me.lab_esperar.Text = texto
    End Sub
    Private Sub FEsperar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lab_esperar.Update()
    End Sub
    Private Sub FEsperar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Me.lab_esperar.Text = Me.texto
        Me.lab_esperar.Update()

    End Sub

    Private Sub FEsperar_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.lab_esperar.Text = Me.texto
        Me.lab_esperar.Update()
    End Sub

End Class
