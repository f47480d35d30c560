Option Explicit On
Option Strict Off
Imports Inscripciones_Irregulares.F_InscripcionIrregulares

''' <summary>
''' Listas de grupos, colores, horarios y controles de los paneles de paquetes.
''' </summary>
Module Funciones_Inscripciones_Irregulares

#Region "Listas de Grupos"

  ''' <summary>
  ''' Un color por materia, en el orden de las materias preinscritas.
  ''' </summary>
  Private ReadOnly COLORES_MATERIAS() As Color = {Color.LightSkyBlue, Color.LightPink, Color.PaleGreen, Color.Khaki, Color.Plum, Color.LightSalmon, _
                                                  Color.Aquamarine, Color.Wheat, Color.LightSteelBlue, Color.PeachPuff, Color.Thistle, Color.LightGreen, _
                                                  Color.PaleTurquoise, Color.NavajoWhite, Color.Pink, Color.LemonChiffon, Color.LightCyan, Color.MistyRose}

  ''' <summary>
  ''' Días de clase en el orden de las columnas del horario.
  ''' </summary>
  Public Const DIAS_SEMANA As String = "LMXJVS"

  ''' <summary>
  ''' Arma un GRUPOS con un renglón de las columnas de un grupo.
  ''' </summary>
  Public Function Regresa_Grupo(ByVal renglon As DataRow) As GRUPOS

    ' Fields are read by column name, so the row needs every column of COLUMNAS_GRUPO, as the
    ' group queries give; paquete and both hours are passed as text.
    Return New GRUPOS(renglon("clave_materia"), renglon("nombre_materia"), renglon("clave_grupo"), renglon("rpe"), renglon("nombre_profesor"), _
                      renglon("cupo_intermedio"), renglon("paquete").ToString, "", renglon("clave_grupo"), renglon("nivel"), _
                      renglon("hora_inicio").ToString, renglon("hora_final").ToString, renglon("dias"), renglon("capacidad"))

  End Function

  ''' <summary>
  ''' Los grupos de las materias preinscritas. Llena los niveles en orden, el número de paquetes y lgrupos.
  ''' </summary>
  Public Function Regresa_Lista_Grupos_xNivel(ByVal dt_grupos As DataTable, ByVal dt_preinscritas As DataTable, ByVal lgrupos As ArrayList, _
                                              ByRef cont_paquetes As Short, ByVal cont_niveles As ArrayList) As List(Of GRUPOS)

    Dim lista As New List(Of GRUPOS)
    Dim claves As List(Of String) = Regresa_Claves_Materias(dt_preinscritas)

    For Each renglon As DataRow In dt_grupos.Rows
      ' Only groups of preinscribed subjects pass; each goes into both the returned list and
      ' lgrupos, which is appended to and never cleared here.
      If claves.Contains(renglon("clave_materia")) Then
        Dim grupo As GRUPOS = Regresa_Grupo(renglon)
        lista.Add(grupo)
        lgrupos.Add(grupo)
        ' Levels are kept without duplicates and sorted once at the end, so 3, 1, 3, 2 leave 1, 2,
        ' 3.
        If Not cont_niveles.Contains(grupo.nivel) Then
          cont_niveles.Add(grupo.nivel)
        End If
        ' Keeps the largest package number seen, starting from the caller's value: from 0 with
        ' packages 1, 3 and 2 it ends at 3. Package text that is not numeric makes CShort throw.
        cont_paquetes = Math.Max(cont_paquetes, CShort(grupo.paquete))
      End If
    Next
    cont_niveles.Sort()

    Return lista

  End Function

  ''' <summary>
  ''' Ignores the list passed in and returns a new one of MAX_MATERIAS colors that cycles through
  ''' the 18-color palette, so entry 18 repeats LightSkyBlue and entry 19 LightPink.
  ''' </summary>
  Public Function Genera_colores_materias(ByVal list_colores As ArrayList) As ArrayList

    list_colores = New ArrayList
    For i As Short = 0 To MAX_MATERIAS - 1
      list_colores.Add(COLORES_MATERIAS(i Mod COLORES_MATERIAS.Length))
    Next
    Return list_colores

  End Function

  ''' <summary>
  ''' Regresa los renglones de FPreinscritas, cada materia en su color; en lpreinscritas_mapa deja
  ''' los grupos de esas materias para el horario.
  ''' </summary>
  Public Function Crear_lpreinscritas(ByVal dt_grupos As DataTable, ByVal dt_preinscritas As DataTable, ByVal lpreinscritas_lv As ArrayList, _
                                      ByVal list_colores As ArrayList, ByRef lpreinscritas_mapa As ArrayList) As ArrayList

    lpreinscritas_lv = New ArrayList
    ' Both lists are new on each call; lpreinscritas_mapa is ByRef, so the caller gets the new
    ' group list, and the subject rows are returned.
    lpreinscritas_mapa = New ArrayList

    For i As Integer = 0 To dt_preinscritas.Rows.Count - 1
      Dim clave As String = dt_preinscritas.Rows(i)("clave_materia")
      Dim item As New ListViewItem(New String() {clave, dt_preinscritas.Rows(i)("nombre")})
      ' Colors go by position modulo the palette size: with three colors the fourth subject
      ' repeats the first's color. An empty list_colores makes Mod divide by zero.
      item.BackColor = list_colores(i Mod list_colores.Count)
      lpreinscritas_lv.Add(item)

      ' Every group row is scanned for each subject, and matching groups carry the subject's
      ' color, which FHorario paints in the schedule when colors are on.
      For Each renglon As DataRow In dt_grupos.Rows
        If renglon("clave_materia") = clave Then
          lpreinscritas_mapa.Add(Crea_Item_Grupo(Regresa_Grupo(renglon), item.BackColor))
        End If
      Next
    Next

    Return lpreinscritas_lv

  End Function

  ''' <summary>
  ''' Renglón de un grupo para las listas de paquetes y el horario: materia, grupo, profesor, días y horas.
  ''' </summary>
  Public Function Crea_Item_Grupo(ByVal grupo As GRUPOS, ByVal color As Color) As ListViewItem

    Dim item As New ListViewItem(New String() {grupo.nombre_materia, grupo.clave_grupo, grupo.nombre_profesor, grupo.dias, _
                                               grupo.hora_inicio & " - " & grupo.hora_final})
    item.BackColor = color
    ' FHorario reads the GRUPOS back from Tag to place the group in its grid.
    item.Tag = grupo
    Return item

  End Function

  Private Function Regresa_Claves_Materias(ByVal dt_materias As DataTable) As List(Of String)

    Dim claves As New List(Of String)
    For Each renglon As DataRow In dt_materias.Rows
      claves.Add(renglon("clave_materia"))
    Next
    Return claves

  End Function

#End Region

#Region "Horas"

  ''' <summary>
  ''' Dónde queda el horario del grupo 1 respecto al del grupo 2.
  ''' </summary>
  Public Function Compara_Horas(ByVal grupo1 As GRUPOS, ByVal grupo2 As GRUPOS) As HORA

    ' Ranges are half-open, so groups that only touch do not clash: 7 to 9 against 9 to 11 is
    ' outside.
    If grupo1.hora_final <= grupo2.hora_inicio OrElse grupo1.hora_inicio >= grupo2.hora_final Then
      Return HORA.ESTA_FUERA_HORAS
    ElseIf grupo1.hora_inicio = grupo2.hora_inicio AndAlso grupo1.hora_final = grupo2.hora_final Then
      ' Tested before ESTA_ENMEDIO because identical ranges would also pass that test.
      Return HORA.ESTA_IGUAL
    ElseIf grupo1.hora_inicio >= grupo2.hora_inicio AndAlso grupo1.hora_final <= grupo2.hora_final Then
      ' For example, 8 to 10 against 7 to 11.
      Return HORA.ESTA_ENMEDIO
    ElseIf grupo1.hora_inicio < grupo2.hora_inicio AndAlso grupo1.hora_final > grupo2.hora_final Then
      ' For example, 7 to 12 against 8 to 10, which covers it whole.
      Return HORA.ESTA_ANTES_HORA_INICIAL_DESPUES_HORA_FINAL
    ElseIf grupo1.hora_inicio < grupo2.hora_inicio Then
      ' A partial overlap that starts earlier, such as 7 to 9 against 8 to 10.
      Return HORA.ESTA_ANTES_HORA_INICIAL
    End If
    ' Only a range that starts inside the second and ends after it remains, such as 9 to 11
    ' against 8 to 10.
    Return HORA.ESTA_DESPUES_HORA_FINAL

  End Function

  ''' <summary>
  ''' Dos grupos se empalman cuando comparten un día y sus horas se enciman.
  ''' </summary>
  Public Function Esta_Empalmado(ByVal grupo1 As GRUPOS, ByVal grupo2 As GRUPOS) As Boolean

    ' Days come first: "LMV" and "MJ" share M, and then any Compara_Horas result other than
    ' ESTA_FUERA_HORAS counts as a clash.
    Return grupo1.dias.IndexOfAny(grupo2.dias.ToCharArray()) >= 0 AndAlso Compara_Horas(grupo1, grupo2) <> HORA.ESTA_FUERA_HORAS

  End Function

#End Region

#Region "Controles"

  ''' <summary>
  ''' Row and column styles are not set here but left to Crea_RowStyle and Crea_ColumnStyle.
  ''' </summary>
  Public Function Crea_TableLayoutPanel(ByVal nombre As String, ByVal columnas As Integer, ByVal renglones As Integer, ByVal ancho As Integer, _
                                        ByVal alto As Integer, ByVal posicion As Point) As TableLayoutPanel

    Dim tabla As New TableLayoutPanel
    tabla.Name = nombre
    tabla.ColumnCount = columnas
    tabla.RowCount = renglones
    tabla.Size = New Size(ancho, alto)
    tabla.Location = posicion
    tabla.Margin = New Padding(0)
    Return tabla

  End Function

  Public Function Crea_RowStyle(ByVal estilos As TableLayoutRowStyleCollection, ByVal renglon As Integer, ByVal alto As Single) As TableLayoutRowStyleCollection

    ' Pads with default styles until the index exists, then puts a fixed pixel height in that
    ' slot: a collection of one style with renglon 3 gets three defaults before index 3 is set.
    Do While estilos.Count <= renglon
      estilos.Add(New RowStyle)
    Loop
    estilos(renglon) = New RowStyle(SizeType.Absolute, alto)
    ' Returns the same collection it changed, not a copy.
    Return estilos

  End Function

  Public Function Crea_ColumnStyle(ByVal estilos As TableLayoutColumnStyleCollection, ByVal columna As Integer, ByVal ancho As Single) As TableLayoutColumnStyleCollection

    Do While estilos.Count <= columna
      estilos.Add(New ColumnStyle)
    Loop
    estilos(columna) = New ColumnStyle(SizeType.Absolute, ancho)
    Return estilos

  End Function

  Public Function Crea_Etiqueta(ByVal etiqueta As Label, ByVal nombre As String, ByVal texto As String, ByVal pad As Padding, _
                                ByVal visible As Boolean, ByVal fill As Boolean) As Label

    ' Configures the label it is given and returns that same instance; fill docks it over its
    ' parent.
    etiqueta.Name = nombre
    etiqueta.Text = texto
    etiqueta.Margin = pad
    etiqueta.Visible = visible
    etiqueta.TextAlign = ContentAlignment.MiddleLeft
    If fill Then
      etiqueta.Dock = DockStyle.Fill
    End If
    Return etiqueta

  End Function

  Public Function Crea_Boton(ByVal boton As Button, ByVal nombre As String, ByVal texto As String, ByVal pad As Padding, _
                             ByVal visible As Boolean, ByVal tam As Size) As Button

    boton.Name = nombre
    boton.Text = texto
    boton.Margin = pad
    boton.Visible = visible
    boton.Size = tam
    Return boton

  End Function

  Public Function Crea_Checkbox(ByVal caja As CheckBox, ByVal nombre As String, ByVal texto As String, ByVal pad As Padding) As CheckBox

    caja.Name = nombre
    caja.Text = texto
    caja.Margin = pad
    caja.AutoSize = True
    Return caja

  End Function

#End Region

End Module
