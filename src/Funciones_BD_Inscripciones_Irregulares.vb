Option Explicit On
Option Strict Off
Imports System.Data.SqlClient
Imports Inscripciones_Irregulares.F_InscripcionIrregulares

''' <summary>
''' Consultas a la base de datos de inscripciones. Cada consulta regresa Nothing cuando falla.
''' </summary>
Module Funciones_BD_Inscripciones_Irregulares

#Region "Consultas"

  ''' <summary>
  ''' Shared WHERE clause for queries that alias grupos as g; Consulta_Tablas_Inscripcion always
  ''' supplies its five parameters.
  ''' </summary>
  Private Const FILTRO_GRUPOS As String = " WHERE g.ciclo = @ciclo AND g.periodo = @periodo AND g.clave_carrera = @carrera" & _
                                          " AND g.plan_estudios = @plan AND g.generacion = @generacion"

  ''' <summary>
  ''' Columnas de un grupo con sus días y horas, en el orden que lee Regresa_Grupo.
  ''' </summary>
  Private Const COLUMNAS_GRUPO As String = "SELECT g.clave_materia, m.nombre AS nombre_materia, g.clave_grupo, g.rpe, p.nombre AS nombre_profesor," & _
                                           " g.cupo_intermedio, g.paquete, g.nivel, g.hora_inicio, g.hora_final, g.dias, g.capacidad FROM grupos g" & _
                                           " INNER JOIN materias m ON m.clave_materia = g.clave_materia INNER JOIN profesores p ON p.rpe = g.rpe"

  ''' <summary>
  ''' Una consulta por cada miembro de TABLAS_INSCRIP, en su orden.
  ''' </summary>
  Private ReadOnly CONSULTAS_INSCRIPCION() As String = { _
    "SELECT DISTINCT m.clave_materia, m.nombre FROM materias m INNER JOIN grupos g ON g.clave_materia = m.clave_materia" & FILTRO_GRUPOS, _
    "SELECT clave_materia, clave_grupo FROM inscripciones WHERE clave_unica = @cu AND ciclo = @ciclo AND periodo = @periodo", _
    "SELECT ciclo, periodo, tipo_cupo FROM ciclos WHERE ciclo = @ciclo AND periodo = @periodo", _
    "SELECT DISTINCT p.rpe, p.nombre FROM profesores p INNER JOIN grupos g ON g.rpe = p.rpe" & FILTRO_GRUPOS, _
    COLUMNAS_GRUPO & FILTRO_GRUPOS & " ORDER BY g.nivel, g.paquete, g.clave_materia, g.clave_grupo", _
    "SELECT DISTINCT g.nivel, g.paquete FROM grupos g" & FILTRO_GRUPOS & " ORDER BY g.nivel, g.paquete", _
    "SELECT pr.clave_materia, m.nombre FROM preinscripciones pr INNER JOIN materias m ON m.clave_materia = pr.clave_materia" & _
    " WHERE pr.clave_unica = @cu AND pr.ciclo = @ciclo AND pr.periodo = @periodo ORDER BY pr.clave_materia"}

  ''' <summary>
  ''' The inner join drops a student whose clave_carrera has no row in carreras, which gives an
  ''' empty table exactly as for an unknown key; Nothing means the query itself failed.
  ''' </summary>
  Public Function Consulta_Alumno_BD(ByVal clave_unica As String, ByVal sqlconexion As SqlConnection) As DataTable

    ' The connection arrives closed; SqlDataAdapter.Fill opens it for the query and closes it
    ' again.
    Dim ds As DataSet = Llena_DataSet(Crea_Comando("SELECT a.clave_unica, a.nombre, a.generacion, a.plan_estudios, c.nombre AS carrera" & _
                                                   " FROM alumnos a INNER JOIN carreras c ON c.clave_carrera = a.clave_carrera" & _
                                                   " WHERE a.clave_unica = @cu", sqlconexion, "@cu", clave_unica))
    If ds Is Nothing Then Return Nothing
    Return ds.Tables(0)

  End Function

  ''' <summary>
  ''' La tabla i del DataSet es la del miembro i de TABLAS_INSCRIP.
  ''' </summary>
  Public Function Consulta_Datos_Inscripcion_BD(ByVal clave_carrera As String, ByVal ciclo As String, ByVal periodo As String, ByVal plan As Short, _
                                                ByVal clave_unica As String, ByVal generacion As String) As DataSet

    ' Using the full length sends every query in one batch and one round trip, so table i lines up
    ' with query i as long as CONSULTAS_INSCRIPCION follows TABLAS_INSCRIP.
    Return Consulta_Tablas_Inscripcion(CONSULTAS_INSCRIPCION.Length, clave_unica, ciclo, periodo, clave_carrera, plan, generacion)

  End Function

  ''' <summary>
  ''' Las tablas MATERIAS a GPOS_TALLER de los grupos que se ofrecen; la tabla GPOS_TALLER trae sus días y horas.
  ''' </summary>
  Public Function Regresa_GruposxHoraxDia_BD(ByVal ciclo As String, ByVal periodo As String, ByVal clave_carrera As String, ByVal bnd_alumno As Boolean, _
                                             ByVal plan As Short, ByVal generacion As String) As DataSet

    ' Only the leading queries run, up to and including the one at index
    ' TABLAS_INSCRIP.GPOS_TALLER, so the DataSet holds GPOS_TALLER + 1 tables and none of the
    ' later ones.
    Return Consulta_Tablas_Inscripcion(TABLAS_INSCRIP.GPOS_TALLER + 1, "", ciclo, periodo, clave_carrera, plan, generacion)

  End Function

  ''' <summary>
  ''' Los grupos en que está inscrito el alumno en el ciclo y periodo, con las columnas de un grupo.
  ''' </summary>
  Public Function Consulta_InscripcionesxClaveUnica_BD(ByVal clave_unica As String, ByVal ciclo As String, ByVal periodo As String, _
                                                       ByVal bnd_Actualizar_Grupo As Boolean, ByVal sqlconexion As SqlConnection, _
                                                       ByVal DT_Inscripciones As DataTable, ByVal plan As Short, ByVal clave_carrera As String, _
                                                       ByVal generacion As String) As DataTable

    ' Joining inscripciones on cycle, period, subject and group keeps only the groups this student
    ' holds, and the group columns let each row go through Regresa_Grupo.
    Dim ds As DataSet = Llena_DataSet(Crea_Comando(COLUMNAS_GRUPO & " INNER JOIN inscripciones i ON i.ciclo = g.ciclo AND i.periodo = g.periodo" & _
                                                   " AND i.clave_materia = g.clave_materia AND i.clave_grupo = g.clave_grupo" & _
                                                   " WHERE i.clave_unica = @cu AND i.ciclo = @ciclo AND i.periodo = @periodo", sqlconexion, _
                                                   "@cu", clave_unica, "@ciclo", ciclo, "@periodo", periodo))
    ' On failure the caller's own table comes back instead of Nothing, so the caller keeps what it
    ' had.
    If ds Is Nothing Then Return DT_Inscripciones
    Return ds.Tables(0)

  End Function

#End Region

#Region "Inscripción"

  ''' <summary>
  ''' Inscribe al alumno en el grupo, o lo da de baja cuando la inscripción trae eliminar.
  ''' </summary>
  Public Function Inscribe_Grupo_BD(ByVal inscripcion As INSCRIPCION, ByVal clave_unica As String, ByVal ciclo As String, ByVal periodo As String, _
                                    ByVal cupo_activo As CUPOS, ByVal sqlconexion As SqlConnection) As EDO_CONSULTA_BD

    ' One list serves every command below; each command gets all eight pairs, including those its
    ' text does not use.
    Dim parametros() As Object = {"@cu", clave_unica, "@ciclo", ciclo, "@periodo", periodo, "@materia", inscripcion.clave_materia, _
                                  "@grupo", inscripcion.clave_grupo, "@carrera", inscripcion.clave_carrera, "@rpe", inscripcion.rpe_profesor, _
                                  "@nivel", inscripcion.nivel}
    Try
      ' Opened here so every command shares it, the adapter fill included; Fill leaves an open
      ' connection open, and the Finally block closes it on every return path.
      sqlconexion.Open()
      If inscripcion.eliminar Then
        ' A delete that removes no row means there was no such enrollment to drop.
        If Crea_Comando("DELETE FROM inscripciones WHERE clave_unica = @cu AND ciclo = @ciclo AND periodo = @periodo" & _
                        " AND clave_materia = @materia AND clave_grupo = @grupo", sqlconexion, parametros).ExecuteNonQuery() <= 0 Then
          Return EDO_CONSULTA_BD.NO_EXISTE
        End If
        Return EDO_CONSULTA_BD.CORRECTO
      End If

      ' If the fill fails, Llena_DataSet returns Nothing and the .Tables access throws, which ends
      ' as ERRORR.
      Dim dt_cupos As DataTable = Llena_DataSet(Crea_Comando("SELECT capacidad, cupo_intermedio FROM grupos WHERE ciclo = @ciclo AND periodo = @periodo" & _
                                 " AND clave_materia = @materia AND clave_grupo = @grupo", sqlconexion, parametros)).Tables(0)
      If dt_cupos.Rows.Count <= 0 Then Return EDO_CONSULTA_BD.NO_EXISTE

      ' Checked per subject, not per group: holding any group of this subject in the cycle and
      ' period gives YA_INSCRITA.
      If Crea_Comando("SELECT COUNT(*) FROM inscripciones WHERE clave_unica = @cu AND ciclo = @ciclo AND periodo = @periodo" & _
                      " AND clave_materia = @materia", sqlconexion, parametros).ExecuteScalar() > 0 Then
        Return EDO_CONSULTA_BD.YA_INSCRITA
      End If

      ' The active quota picks the limit: for a group with capacidad 30 and cupo_intermedio 20,
      ' CUPOS.INTERMEDIO refuses the 21st student and any other quota refuses the 31st.
      Dim limite As Integer = dt_cupos.Rows(0)(If(cupo_activo = CUPOS.INTERMEDIO, "cupo_intermedio", "capacidad"))
      If Crea_Comando("SELECT COUNT(*) FROM inscripciones WHERE ciclo = @ciclo AND periodo = @periodo" & _
                      " AND clave_materia = @materia AND clave_grupo = @grupo", sqlconexion, parametros).ExecuteScalar() >= limite Then
        Return EDO_CONSULTA_BD.CUPO_LLENO
      End If

      Crea_Comando("INSERT INTO inscripciones (clave_unica, ciclo, periodo, clave_carrera, clave_materia, clave_grupo, rpe, nivel)" & _
                   " VALUES (@cu, @ciclo, @periodo, @carrera, @materia, @grupo, @rpe, @nivel)", sqlconexion, parametros).ExecuteNonQuery()
      Return EDO_CONSULTA_BD.CORRECTO
    Catch ex As Exception
      Return EDO_CONSULTA_BD.ERRORR
    Finally
      sqlconexion.Close()
    End Try

  End Function

#End Region

#Region "Auxiliares"

  ''' <summary>
  ''' Joins the first num_tablas queries with "; " into one batch on a new connection built from
  ''' My.Settings.Quavenor.
  ''' </summary>
  Private Function Consulta_Tablas_Inscripcion(ByVal num_tablas As Integer, ByVal clave_unica As String, ByVal ciclo As String, ByVal periodo As String, _
                                               ByVal clave_carrera As String, ByVal plan As Short, ByVal generacion As String) As DataSet

    ' num_tablas must lie between 0 and the array length. Outside that range String.Join throws
    ' while the command is built, before Llena_DataSet's Try, so the exception reaches the caller.
    ' Every parameter is passed even when the chosen queries do not use it.
    Return Llena_DataSet(Crea_Comando(String.Join("; ", CONSULTAS_INSCRIPCION, 0, num_tablas), New SqlConnection(My.Settings.Quavenor), _
                                      "@cu", clave_unica, "@ciclo", ciclo, "@periodo", periodo, "@carrera", clave_carrera, _
                                      "@plan", plan, "@generacion", generacion))

  End Function

  ''' <summary>
  ''' parametros alterna nombre y valor de cada parámetro.
  ''' </summary>
  Private Function Crea_Comando(ByVal sql As String, ByVal sqlconexion As SqlConnection, ByVal ParamArray parametros() As Object) As SqlCommand

    ' AddWithValue infers each SQL type from the .NET value, so a Short plan goes as smallint.
    Dim comando As New SqlCommand(sql, sqlconexion)
    ' Steps two at a time over name and value; an odd trailing element is ignored, so five
    ' arguments make two parameters.
    For i As Integer = 0 To parametros.Length - 2 Step 2
      comando.Parameters.AddWithValue(parametros(i), parametros(i + 1))
    Next
    Return comando

  End Function

  ''' <summary>
  ''' Fills a new DataSet and returns Nothing on any exception, which lets callers tell a failed
  ''' query from one that found no rows (empty tables); a partly filled DataSet is discarded.
  ''' </summary>
  Private Function Llena_DataSet(ByVal comando As SqlCommand) As DataSet

    Dim ds As New DataSet
    Try
      Dim adaptador As New SqlDataAdapter(comando)
      adaptador.Fill(ds)
    Catch ex As Exception
      Return Nothing
    End Try
    Return ds

  End Function

#End Region

End Module
