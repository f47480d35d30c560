Imports Inscripciones_Irregulares.F_InscripcionIrregulares

Public Class FHorario

    Private Const HORA_INICIAL As Short = 7
    Private Const HORA_FINAL As Short = 22

    ''' <summary>
    ''' Dibuja en la cuadrícula de días por horas cada renglón de lista_mapa (un ListViewItem cuyo
    ''' Tag es su GRUPOS), en su propio color si bnd_colores, o en color_fondo.
    ''' </summary>
    Public Sub New(ByVal lista_mapa As ArrayList, ByVal bnd_colores As Boolean, ByVal titulo As String, ByVal color_fondo As Color)
        InitializeComponent()
        Me.Text = titulo
        Me.dgv_horario.DefaultCellStyle.BackColor = color_fondo
        For hora As Short = HORA_INICIAL To HORA_FINAL - 1
            Me.dgv_horario.Rows.Add(hora & ":00 - " & (hora + 1) & ":00")
        Next

        For Each item As ListViewItem In lista_mapa
            Dim grupo As GRUPOS = item.Tag
            For Each dia As Char In grupo.dias
                For hora As Short = Math.Floor(grupo.hora_inicio) To Math.Ceiling(grupo.hora_final) - 1
                    Dim celda As DataGridViewCell = Me.dgv_horario.Rows(hora - HORA_INICIAL).Cells(Funciones_Inscripciones_Irregulares.DIAS_SEMANA.IndexOf(dia) + 1)
                    celda.Value = If(celda.Value Is Nothing, "", celda.Value & " / ") & grupo.nombre_materia & " (" & grupo.clave_grupo & ")"
                    celda.Style.BackColor = If(bnd_colores, item.BackColor, color_fondo)
                Next
            Next
        Next
    End Sub

End Class
