' Windows form that lets one student enrol in, or drop, groups from pre-arranged packages. On load
' it reads the student, the registration data and the student's current enrolments. It then builds
' a grid with one row per level and one column per package number, and each cell holds a checkable
' list of groups plus its buttons. Every control in a cell shares a name suffix built from
' subject, group, teacher and level, so a checkbox or button reaches its list or siblings by
' swapping the name prefix. Inscribir and Borrar send the checked groups to the database one at a
' time, skipping overlaps, and then refresh the cached enrolment table that item colouring reads.
' The package events depend on state that Load fills: panel, DT_Inscripciones, lpreinscritas_lv
' and cupo_activo.
Option Explicit On
Option Strict Off
Imports Investigacion_Operaciones.Diccionario_Datos
Imports Investigacion_Operaciones.Funciones_IO
Imports System.Data.SqlClient
Imports Inscripciones_Irregulares.Funciones_BD_Inscripciones_Irregulares
Imports Inscripciones_Irregulares.Funciones_Inscripciones_Irregulares
Imports Inscripciones_Irregulares.Semaforo

Imports Bnd_Tools.Funciones_Tools_examenes
Imports System.Collections


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_InscripcionIrregulares
  Inherits System.Windows.Forms.Form

#Region "Declaración de Variables Globales"

  Private Const SIAA As String = "SIAA"
  Private Const NORMAL As String = "NORMAL"

  ''' <summary>
  ''' Width in pixels given to each package cell and to its inner button bar and title tables.
  ''' </summary>
  Private Const ANCHO_COLUMNA As Short = 310
  Private Const ANCHO_RENGLON As Short = 180
  Friend Const MAX_MATERIAS As Short = 18

  ''' <summary>
  ''' Replaced by a fresh DataSet each time the package grid is built.
  ''' </summary>
  Dim DS_Inscritos As DataSet = Nothing
  Private DS_DatosInscripcion As DataSet
  Dim DS_Alumno As DataSet = Nothing
  ''' <summary>
  ''' Quota type passed to every enrolment call. Load sets it from the CICLOS_ESC table or leaves it
  ''' at INTERMEDIO.
  ''' </summary>
  Private cupo_activo As CUPOS

  Private sqlconexion As SqlConnection

  Private lista_gruposxnivel As List(Of GRUPOS)
  Dim lista_comunesxgruponivel As List(Of GRUPOS)
  Private clave_materia As String
  Private ciclo_inscripcion As String
  Private periodo_inscripcion As String
  Private list_colores As ArrayList
  Private clave_carrera As String
  Private TIPO_APLICACION As String
  ''' <summary>
  ''' Outer grid created by Inicializa_Panel. Every lookup by control name searches inside it.
  ''' </summary>
  Private panel As TableLayoutPanel
  Private panel_niveles As TableLayoutPanel
  Private clave_unica As String
  Private plan As Short

  Private obj_fpreinscritas As FPreinscritas
  Private obj_fhorario As FHorario
  Private obj_comunes As FComunes

  ''' <summary>
  ''' Pre-registered subjects as ListViewItems. Each item's Text is matched against a subject key to
  ''' give that subject its colour in schedules.
  ''' </summary>
  Private lpreinscritas_lv As New ArrayList
  Private lpreinscritas_mapa As ArrayList
  Private DS_GruposInscribir As DataSet
  ''' <summary>
  ''' Cached copy of the student's enrolments. Color_Estado reads it, and Regresa_Grupos_Inscritos
  ''' overwrites it after each database change.
  ''' </summary>
  Private DT_Inscripciones As DataTable
  Private DT_inscritos As DataTable
  Private DT_Alumno As DataTable
  Private user As String

  ''' <summary>
  ''' Load paints the legend labels with these colours, and the same values mark list items, so
  ''' changing one keeps the legend and the lists consistent.
  ''' </summary>
  Friend color_saturado As Color = Color.Gray
  Friend color_empalmado As Color = Color.Red
  Friend color_inscrito As Color = Color.ForestGreen
  Private color_seleccionado As Color = Color.Orange

  Private pruebas As Boolean = False
  Private nombre_paquete As String = ""

  Private components As System.ComponentModel.IContainer

#End Region

#Region "Constructores"

  ''' <summary>
  ''' Parameterless constructor that fills fixed student, career, plan, cycle and period values. It
  ''' leaves user unset and the connection-string setting unchanged, and clave_unica receives a
  ''' number converted to text under Option Strict Off.
  ''' </summary>
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    clave_unica = 186448
    clave_carrera = "005"
    plan = 2007
    TIPO_APLICACION = NORMAL
    ciclo_inscripcion = "2011-2012"
    periodo_inscripcion = "S2"

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  ''' <summary>
  ''' Stores the session keys and swaps the application's connection string before Load opens its
  ''' connection. plan1 is converted to Short implicitly, so non-numeric text throws
  ''' InvalidCastException here.
  ''' </summary>
  Public Sub New(ByVal cve_unica As String, ByVal cve_carrera As String, ByVal ciclo As String, ByVal periodo As String, ByVal plan1 As String, ByVal cadena_conexion As String, ByVal usuario As String)

    ' This call is required by the designer.
    InitializeComponent()

    clave_unica = cve_unica
    ciclo_inscripcion = ciclo
    periodo_inscripcion = periodo
    plan = plan1
    clave_carrera = cve_carrera
    user = usuario
    TIPO_APLICACION = NORMAL

    My.Settings.ChangeConnectionString = cadena_conexion

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Private Sub F_InscripcionIrregulares_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

  End Sub

#End Region

#Region "Métodos Cargar Formulario"

  ''' <summary>
  ''' Builds the whole form in one pass. Student, groups, pre-registered subjects and packages are
  ''' each checked for Nothing and for rows. The first missing piece shows its own error and stops
  ''' further setup, leaving the form open but empty.
  ''' </summary>
  Private Sub F_InscripcionIrregulares_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    lab_inscrita.BackColor = color_inscrito
    lab_inscrita.Refresh()
    lab_saturadas.BackColor = color_saturado
    lab_saturadas.Refresh()

    lab_empalmadas.BackColor = color_empalmado
    lab_empalmadas.Refresh()

    lab_marcadas.BackColor = color_seleccionado
    lab_marcadas.Refresh()

    Dim lgrupos As New ArrayList
    Dim cont_paquetes As Short = 0
    Dim cont_niveles As New ArrayList

    ' INTERMEDIO remains the active quota unless the PREINSCR table has rows and Asigna_Cupo_Activo replaces
    ' it.
    cupo_activo = CUPOS.INTERMEDIO
    Dim bnd_cupos_suficientes As Boolean = True
    Dim bnd_Actualizar_Grupo As Boolean = False

    ' The connection is created once here and reused by every later query and enrolment call.
    sqlconexion = New SqlConnection(My.Settings.Quavenor)
    DT_Alumno = Consulta_Alumno_BD(clave_unica, sqlconexion)

    'SE MUESTRA LA INFORMACIÓN DEL ALUMNO

    If Not DT_Alumno Is Nothing Then
      If Not DT_Alumno.Rows.Count <= 0 Then

        ' Must run before the queries below, because they take the generation value read back from
        ' lab_generacion.
        Muestra_Datos_Alumno(DT_Alumno.Rows(0))

        'SE REALIZA LA CONSULTA DE LAS MATERIAS DEL ALUMNO

        DS_DatosInscripcion = Consulta_Datos_Inscripcion_BD(clave_carrera, ciclo_inscripcion, periodo_inscripcion, plan, clave_unica, lab_generacion.Text)
        DS_GruposInscribir = Regresa_GruposxHoraxDia_BD(ciclo_inscripcion, periodo_inscripcion, clave_carrera, False, plan, lab_generacion.Text)

        If Not DS_GruposInscribir Is Nothing Then
          If Not DS_GruposInscribir.Tables.Item(TABLAS_INSCRIP.MATERIAS) Is Nothing Then
            If Not DS_GruposInscribir.Tables.Item(TABLAS_INSCRIP.MATERIAS).Rows.Count <= 0 Then

              If Not DS_DatosInscripcion Is Nothing Then
                ' DataTableCollection.Item with an index at or past Count throws
                ' IndexOutOfRangeException rather than returning Nothing. DS_DatosInscripcion must
                ' therefore hold at least seven tables, and DS_GruposInscribir at least five for
                ' GPOS_TALLER below.
                If Not DS_DatosInscripcion.Tables.Item(TABLAS_INSCRIP.PREINSCR) Is Nothing Then
                  ' An empty PREINSCR table is reported as no pre-registered subjects.
                  If Not DS_DatosInscripcion.Tables.Item(TABLAS_INSCRIP.PREINSCR).Rows.Count <= 0 Then

                    cupo_activo = Asigna_Cupo_Activo()
                    If Not DS_DatosInscripcion Is Nothing Then
                      If Not DS_DatosInscripcion.Tables.Item(TABLAS_INSCRIP.GPOS_TALLER) Is Nothing Then
                        ' An empty GPOS_TALLER table is reported as no packages, and nothing is laid out.
                        If Not DS_DatosInscripcion.Tables.Item(TABLAS_INSCRIP.GPOS_TALLER).Rows.Count <= 0 Then

                          ' cont_niveles and cont_paquetes are used afterwards by Inicializa_Panel
                          ' to size the grid, and by the placement loop to pick rows.
                          lista_gruposxnivel = Regresa_Lista_Grupos_xNivel(DS_DatosInscripcion.Tables(TABLAS_INSCRIP.GPOS_TALLER), DS_DatosInscripcion.Tables(TABLAS_INSCRIP.PREINSCR), lgrupos, cont_paquetes, cont_niveles)
                          ' Passes False for the update flag, whereas Regresa_Grupos_Inscritos
                          ' passes True. The result is cached before the lists are built because
                          ' Color_Estado reads it for every item.
                          DT_Inscripciones = Consulta_InscripcionesxClaveUnica_BD(clave_unica, ciclo_inscripcion, periodo_inscripcion, bnd_Actualizar_Grupo, sqlconexion, DT_Inscripciones, plan, clave_carrera, lab_generacion.Text)

                          If Not lista_gruposxnivel Is Nothing Then
                            If Not lista_gruposxnivel.Count <= 0 Then
                              list_colores = Genera_colores_materias(list_colores)
                              lpreinscritas_lv = Crear_lpreinscritas(DS_GruposInscribir.Tables(TABLAS_INSCRIP.GPOS_TALLER), DS_DatosInscripcion.Tables(TABLAS_INSCRIP.PREINSCR), lpreinscritas_lv, list_colores, lpreinscritas_mapa)

                              ' When the returned flag is False, the pre-registered list and its
                              ' coloured schedule are shown on top of the form.
                              bnd_cupos_suficientes = Ajustar_Numero_PanelesxGrupos_inicial(lista_gruposxnivel, True, DS_DatosInscripcion.Tables(TABLAS_INSCRIP.NO_PAQUETES), cont_niveles, cont_paquetes, lgrupos, DT_Inscripciones, DS_DatosInscripcion.Tables(TABLAS_INSCRIP.PREINSCR), lpreinscritas_lv)
                              If bnd_cupos_suficientes = False Then
                                'SE MUESTRA EL FORMULARIO DE PREINSCRITAS -->lpreinscritas_lv   
                                Mostrar_Dialogo_PreInscritas(lpreinscritas_lv)

                                'SE MUESTRA EL FORMULARIO DE HORARIO CON lpreinscritas_mapa
                                Mostrar_Dialogo_Horario(lpreinscritas_mapa, True, "Horario", Color.White, True)

                              Else

                              End If

                            Else
                              MessageBox.Show("NO Existen Paquetes de INSCRIPCIÓN", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                              Me.Update()
                            End If
                          Else
                            MessageBox.Show("NO Existen Paquetes de INSCRIPCIÓN", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Update()
                          End If

                        Else
                          MessageBox.Show("NO Existen Paquetes", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                          Me.Update()
                        End If
                      Else
                        MessageBox.Show("NO Existen Paquetes", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Update()
                      End If

                    Else
                      MessageBox.Show("NO Existen Paquetes", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                      Me.Update()
                    End If

                  Else
                    MessageBox.Show("NO Tienes Materias PreInscritas", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Update()
                  End If
                Else
                  MessageBox.Show("NO Tienes Materias PreInscritas", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                  Me.Update()
                End If
              Else
                MessageBox.Show("NO Tienes Materias PreInscritas", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Update()
              End If
            Else
              MessageBox.Show("NO Existen Grupos para realiazar la INSCRIPCION", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
              Me.Update()
            End If

          Else
            MessageBox.Show("NO Existen Grupos para realiazar la INSCRIPCION", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Update()
          End If
        Else
          MessageBox.Show("NO Existen Grupos para realiazar la INSCRIPCION", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Me.Update()
        End If

      Else

        MessageBox.Show("Ocurrió un ERROR al consultar los datos del Alumno", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Update()
      End If
    Else
      MessageBox.Show("Ocurrió un ERROR al consultar los datos del Alumno", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.Update()
    End If

  End Sub

#Region "Ajustar No Paneles x Materia"

  ''' <summary>
  ''' Walks the levels in cont_niveles order and, for each level, every group at that level. Each
  ''' group goes in column grupo.paquete and in the row equal to its level's index. The first group
  ''' to reach an empty cell builds the cell's panel; later groups for the same cell are appended to
  ''' that panel's list.
  ''' </summary>
  Private Function Ajustar_Numero_PanelesxGrupos_inicial(ByVal lista_gruposxnivel As List(Of GRUPOS), ByVal cargar_inicio As Boolean, _
                                                         ByVal dt_paquetes As DataTable, _
                                                         ByVal cont_niveles As ArrayList, ByVal cont_paquetes As Short, ByVal lgrupos As ArrayList, ByVal DT_inscripciones_alumno As DataTable, _
                                                         ByVal DT_MateriasPreInscritas As DataTable, ByVal lpreinscritas_lv As ArrayList) As Boolean

    Dim bnd_cupos_suficientes As Boolean
    Dim p As Short = 0
    Dim nrenglon As Short = 0
    Dim grupo As GRUPOS = Nothing
    Dim dt As DataTable = Nothing
    Dim new_control As Control
    Dim tabla_panel_grupo As TableLayoutPanel = Nothing
    Dim tabla_titulo As TableLayoutPanel = Nothing
    Dim tabla_botones As TableLayoutPanel = Nothing
    Dim style_col_rengl_panel_grupo As TableLayoutRowStyleCollection = Nothing

    'Inicializamos el TableLayoutPanel "panel" 

    panel = Inicializa_Panel(cont_niveles, cont_paquetes)

    'Inicializamos la colección Inscrito "DS_Inscritos"

    DS_Inscritos = Asigna_Memoria_Dataset(DS_Inscritos)

    For ncont As Short = 0 To cont_niveles.Count - 1
      For ngrupos As Short = 0 To lista_gruposxnivel.Count - 1
        grupo = lista_gruposxnivel(ngrupos)

        If cont_niveles(ncont) = grupo.nivel Then
          '3.1 indentificar en qué Paquete de nivel correspondiente se debe colocar el grupo
          p = grupo.paquete
          nrenglon = ncont

          '3.3 ajustar No Paneles x Materia
          new_control = panel.GetControlFromPosition(p, nrenglon)

          Try
            If new_control.Name <> "" Then
              ' Index 1 is the ListView because the cell panel receives the button bar, the list
              ' and the title bar in that order.
              Dim ll As ListView = panel.Controls(new_control.Name).Controls.Item(1)

              ll = Crea_ListViewItem(grupo, ll)
            End If


          Catch ex As Exception

            ' Every control in the cell is named with one shared suffix taken from the first group
            ' placed there. For example, b4_MAT_01_123_2 and ch_MAT_01_123_2 surround the list
            ' named MAT_01_123_2, and Regresa_Control_Paquete relies on this to move between them.
            tabla_botones = Crea_TableLayoutPanel("t3_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, 2, 1, ANCHO_COLUMNA, 25, New Point(0, 0))
            ' The label is the only part of the bar created visible. Ver Horario, Inscribir and
            ' Borrar all start hidden until the cell's checkbox is ticked.
            tabla_botones = Agrega_Control_Panel(tabla_botones, "l"c, "l3_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, New Padding(0, 0, 0, 0), New Size(0, 0), "Paquete No. " & grupo.paquete, True, True, "", True, 0, 0, 170)
            tabla_botones = Agrega_Control_Panel(tabla_botones, "b"c, "b4_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, New Padding(0, 0, 1, 0), New Size(105, 23), "Ver Horario", False, False, "horario", True, 1, 0, 150)

            tabla_titulo = Crea_TableLayoutPanel("t2_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, 3, 1, ANCHO_COLUMNA, 40, New Point(0, 0))
            tabla_titulo = Agrega_Control_Panel(tabla_titulo, "b"c, "b_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, New Padding(10, 0, 1, 17), New Size(70, 23), "Inscribir", False, False, "inscribir", True, 0, 0, 80)
            tabla_titulo = Agrega_Control_Panel(tabla_titulo, "b"c, "b3_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, New Padding(10, 0, 1, 17), New Size(70, 23), "Borrar", False, False, "borrar", True, 1, 0, 80)
            tabla_titulo = Agrega_Control_Panel(tabla_titulo, "c"c, "ch_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, New Padding(10, 0, 1, 17), New Size(0, 0), "Habilita/Actualiza", False, False, "habilitar", True, 2, 0, 150)

            ' Row styles of 28, 130 and 17 size the button bar, the list and the title bar, which
            ' are placed in rows 0, 1 and 2.
            tabla_panel_grupo = Crea_TableLayoutPanel("t1_" & grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, 1, 2, ANCHO_COLUMNA, 187, New Point(0, 0))
            style_col_rengl_panel_grupo = Crea_RowStyle(tabla_panel_grupo.RowStyles, 0, 28)
            style_col_rengl_panel_grupo = Crea_RowStyle(tabla_panel_grupo.RowStyles, 1, 130)
            style_col_rengl_panel_grupo = Crea_RowStyle(tabla_panel_grupo.RowStyles, 2, 17)

            tabla_panel_grupo.Controls.Add(tabla_botones, 0, 0)
            tabla_panel_grupo.Controls.Add(Crea_ListView(grupo.clave_materia & "_" & grupo.clave_grupo & "_" & grupo.rpe_profesor & "_" & grupo.nivel.ToString, dt, grupo), 0, 1)
            tabla_panel_grupo.Controls.Add(tabla_titulo, 0, 2)
            panel.Controls.Add(tabla_panel_grupo, p, nrenglon)
          End Try
        End If
      Next
    Next

    panel.Refresh()

    Return bnd_cupos_suficientes

  End Function

  ''' <summary>
  ''' Adds one label ("l"), button ("b") or checkbox ("c") at pos_col, pos_ren. When style_column is
  ''' set it also sizes that column to tam_style. Any other tipo_control adds nothing and returns
  ''' the table unchanged.
  ''' </summary>
  Private Function Agrega_Control_Panel(ByVal table As TableLayoutPanel, ByVal tipo_control As Char, ByVal nombre As String, _
                                           ByVal pad As Padding, ByVal tam As Size, ByVal texto As String, ByVal visible As Boolean, _
                                           ByVal fill As Boolean, ByVal nombre_evento As String, ByVal style_column As Boolean, ByVal pos_col As Short, _
                                           ByVal pos_ren As Short, ByVal tam_style As Short) As TableLayoutPanel

    Dim style_col_col_botones As TableLayoutColumnStyleCollection = Nothing

    If tipo_control = "l" Then
      Dim etq_titulo = Crea_Etiqueta(New Label, nombre, texto, pad, visible, fill)
      If style_column Then
        style_col_col_botones = Crea_ColumnStyle(table.ColumnStyles, pos_col, tam_style)
      End If
      table.Controls.Add(etq_titulo, pos_col, pos_ren)
    ElseIf tipo_control = "b" Then
      Dim boton = Crea_Boton(New Button, nombre, texto, pad, visible, tam)
      If style_column Then
        style_col_col_botones = Crea_ColumnStyle(table.ColumnStyles, pos_col, tam_style)
      End If
      ' Buttons are wired by event name: borrar, inscribir or horario. An unknown or empty name
      ' leaves the button with no click handler, while a checkbox gets Click_Checkbox for any
      ' non-empty name.
      If nombre_evento <> "" Then
        If nombre_evento = "borrar" Then
          AddHandler boton.MouseClick, AddressOf Click_Boton_Borrar
        ElseIf nombre_evento = "inscribir" Then
          AddHandler boton.MouseClick, AddressOf Click_Boton_Inscribir
        ElseIf nombre_evento = "horario" Then
          AddHandler boton.MouseClick, AddressOf Click_Boton_Horario
        End If
      End If
      table.Controls.Add(boton, pos_col, pos_ren)
    ElseIf tipo_control = "c" Then
      Dim chbox_habilitado = Crea_Checkbox(New System.Windows.Forms.CheckBox, nombre, texto, pad)
      If style_column Then
        style_col_col_botones = Crea_ColumnStyle(table.ColumnStyles, pos_col, tam_style)
      End If
      If nombre_evento <> "" Then
        AddHandler chbox_habilitado.MouseClick, AddressOf Click_Checkbox
      End If
      table.Controls.Add(chbox_habilitado, pos_col, pos_ren)

    End If

    Return table

  End Function

  ''' <summary>
  ''' Returns a new empty DataSet either way. When one already exists it is disposed and the form
  ''' field is cleared first, because the parameter hides the field of the same name and the caller
  ''' stores the result back.
  ''' </summary>
  Private Function Asigna_Memoria_Dataset(ByVal DS_Inscritos As DataSet) As DataSet

    If DS_Inscritos Is Nothing Then

      DS_Inscritos = New DataSet
    Else
      If Not DS_Inscritos Is Nothing Then
        DS_Inscritos.Dispose()
        Me.DS_Inscritos = Nothing
        DS_Inscritos = New DataSet
      End If
    End If

    Return DS_Inscritos
  End Function

#End Region

#End Region

#Region "Datos del Alumno"

  ''' <summary>
  ''' Copies the first student row into the header labels. The row must have the five columns read
  ''' here, or DataRow indexing throws.
  ''' </summary>
  Private Sub Muestra_Datos_Alumno(ByVal renglon As DataRow)

    lab_clave_unica.Text = renglon("clave_unica").ToString
    lab_alumno.Text = renglon("nombre").ToString
    lab_generacion.Text = renglon("generacion").ToString
    lab_plan_estudios.Text = renglon("plan_estudios").ToString
    lab_carrera.Text = renglon("carrera").ToString

  End Sub

  ''' <summary>
  ''' El tipo de cupo del ciclo; sin renglón del ciclo se queda el cupo activo.
  ''' </summary>
  Private Function Asigna_Cupo_Activo() As CUPOS

    ' Reads DS_DatosInscripcion, so Load must have filled it first. Only the first cycle row
    ' counts, and its tipo_cupo must convert to an integer CUPOS value, so a null there throws.
    Dim dt_ciclos As DataTable = DS_DatosInscripcion.Tables(TABLAS_INSCRIP.CICLOS_ESC)
    If dt_ciclos.Rows.Count <= 0 Then
      Return cupo_activo
    End If
    Return CType(CInt(dt_ciclos.Rows(0)("tipo_cupo")), CUPOS)

  End Function

#End Region

#Region "Paneles de Paquetes"

  ''' <summary>
  ''' El panel exterior, bajo los GroupBox: un renglón por nivel y una columna por número de paquete.
  ''' </summary>
  Private Function Inicializa_Panel(ByVal cont_niveles As ArrayList, ByVal cont_paquetes As Short) As TableLayoutPanel

    ' cont_paquetes + 1 columns let package numbers 0 to cont_paquetes serve directly as column
    ' indexes; with cont_paquetes = 3, columns 0 to 3 exist. The grid sits 10 pixels below
    ' GroupBox2, and AutoSize grows it from zero size.
    Dim tabla As TableLayoutPanel = Crea_TableLayoutPanel("panel", cont_paquetes + 1, cont_niveles.Count, 0, 0, New Point(GroupBox2.Left, GroupBox2.Bottom + 10))
    tabla.AutoSize = True
    Me.Controls.Add(tabla)
    Return tabla

  End Function

  ''' <summary>
  ''' Five detail columns totalling 295 pixels fit inside the 310-pixel cell. Every item gets a
  ''' checkbox, and Marca_Grupo recolours an item each time it is ticked or unticked.
  ''' </summary>
  Private Function Crea_ListView(ByVal nombre As String, ByVal dt As DataTable, ByVal grupo As GRUPOS) As ListView

    Dim lista As New ListView
    lista.Name = nombre
    lista.View = View.Details
    lista.CheckBoxes = True
    lista.FullRowSelect = True
    lista.Dock = DockStyle.Fill
    lista.Columns.Add("Materia", 95)
    lista.Columns.Add("Grupo", 40)
    lista.Columns.Add("Profesor", 80)
    lista.Columns.Add("Días", 35)
    lista.Columns.Add("Horas", 45)
    AddHandler lista.ItemChecked, AddressOf Marca_Grupo
    Return Crea_ListViewItem(grupo, lista)

  End Function

  ''' <summary>
  ''' Adds one row for grupo, coloured by its enrolment state, and returns the same list so the
  ''' caller can reassign it.
  ''' </summary>
  Private Function Crea_ListViewItem(ByVal grupo As GRUPOS, ByVal lista As ListView) As ListView

    lista.Items.Add(Crea_Item_Grupo(grupo, Color_Estado(grupo)))
    Return lista

  End Function

  ''' <summary>
  ''' color_inscrito si el alumno tiene el grupo; si no, blanco.
  ''' </summary>
  Private Function Color_Estado(ByVal grupo As GRUPOS) As Color

    ' Only the subject and group keys are compared, so a matching row counts as enrolled whatever
    ' the teacher or level. The comparison is late-bound under Option Strict Off.
    For Each renglon As DataRow In DT_Inscripciones.Rows
      If renglon("clave_materia") = grupo.clave_materia AndAlso renglon("clave_grupo") = grupo.clave_grupo Then
        Return color_inscrito
      End If
    Next
    Return Color.White

  End Function

  ''' <summary>
  ''' Returns the colour of the first pre-registered item whose Text equals the subject key.
  ''' Subjects not found in lpreinscritas_lv are drawn white.
  ''' </summary>
  Private Function Color_Materia(ByVal clave As String) As Color

    For Each item As ListViewItem In lpreinscritas_lv
      If item.Text = clave Then
        Return item.BackColor
      End If
    Next
    Return Color.White

  End Function

  ''' <summary>
  ''' El control del paquete con ese prefijo: comparte el sufijo del nombre del control dado.
  ''' </summary>
  Private Function Regresa_Control_Paquete(ByVal prefijo As String, ByVal control As Control) As Control

    ' A control named ch_MAT_01_123_2 with prefix b_ finds b_MAT_01_123_2, and with an empty
    ' prefix finds the ListView MAT_01_123_2. Only the text before the first underscore is
    ' dropped, and indexing the result throws if no control has that name.
    Return panel.Controls.Find(prefijo & control.Name.Substring(control.Name.IndexOf("_") + 1), True)(0)

  End Function

  ''' <summary>
  ''' Los renglones del horario de esos grupos, cada uno en el color de su materia.
  ''' </summary>
  Private Function Crea_Mapa(ByVal grupos As List(Of GRUPOS)) As ArrayList

    Dim mapa As New ArrayList
    For Each grupo As GRUPOS In grupos
      mapa.Add(Crea_Item_Grupo(grupo, Color_Materia(grupo.clave_materia)))
    Next
    Return mapa

  End Function

  ''' <summary>
  ''' Vuelve a leer las inscripciones del alumno y regresa sus grupos.
  ''' </summary>
  Private Function Regresa_Grupos_Inscritos() As List(Of GRUPOS)

    Dim grupos As New List(Of GRUPOS)
    ' Passes True as the update flag and writes the result back to DT_Inscripciones, so each call
    ' also refreshes the cache that Color_Estado reads.
    DT_Inscripciones = Consulta_InscripcionesxClaveUnica_BD(clave_unica, ciclo_inscripcion, periodo_inscripcion, True, sqlconexion, DT_Inscripciones, plan, clave_carrera, lab_generacion.Text)
    ' Sin conexión desde el arranque no hay tabla que leer: el horario sale vacío.
    If DT_Inscripciones Is Nothing Then Return grupos
    For Each renglon As DataRow In DT_Inscripciones.Rows
      grupos.Add(Regresa_Grupo(renglon))
    Next
    Return grupos

  End Function

#End Region

#Region "Diálogos"

  Private Sub Mostrar_Dialogo_PreInscritas(ByVal lista As ArrayList)

    ' Each call creates a new modeless window owned by this form, and earlier ones stay open.
    obj_fpreinscritas = New FPreinscritas(lista)
    obj_fpreinscritas.Show(Me)

  End Sub

  Private Sub Mostrar_Dialogo_Horario(ByVal lista_mapa As ArrayList, ByVal bnd_colores As Boolean, ByVal titulo As String, ByVal color_fondo As Color, ByVal bnd_mostrar As Boolean)

    ' The window is built even when bnd_mostrar is False; obj_fhorario then holds it without
    ' showing it.
    obj_fhorario = New FHorario(lista_mapa, bnd_colores, titulo, color_fondo)
    If bnd_mostrar Then
      obj_fhorario.Show(Me)
    End If

  End Sub

#End Region

#Region "Eventos de Paquetes"

  Private Sub Click_Checkbox(ByVal sender As Object, ByVal e As MouseEventArgs)

    ' Ticking the checkbox shows the cell's Inscribir, Borrar and Ver Horario buttons, and
    ' unticking hides them. All three share the checkbox's name suffix.
    For Each prefijo As String In New String() {"b_", "b3_", "b4_"}
      Regresa_Control_Paquete(prefijo, sender).Visible = CType(sender, CheckBox).Checked
    Next

  End Sub

  Private Sub Click_Boton_Horario(ByVal sender As Object, ByVal e As MouseEventArgs)

    Dim grupos As New List(Of GRUPOS)
    ' An empty prefix leads from the button to the cell's ListView, and each item's Tag is read as
    ' its GRUPOS.
    For Each item As ListViewItem In CType(Regresa_Control_Paquete("", sender), ListView).Items
      grupos.Add(item.Tag)
    Next
    ' grupos(0) exists because each list is created holding the group that built its cell. That
    ' group's package number gives the window its title.
    Mostrar_Dialogo_Horario(Crea_Mapa(grupos), True, "Horario Paquete No. " & grupos(0).paquete, Color.White, True)

  End Sub

  Private Sub Marca_Grupo(ByVal sender As Object, ByVal e As ItemCheckedEventArgs)

    ' Ticking paints the item orange. Unticking restores green or white from the cached
    ' enrolments, which also replaces any red or grey left by an earlier enrolment attempt.
    e.Item.BackColor = If(e.Item.Checked, color_seleccionado, Color_Estado(e.Item.Tag))

  End Sub

  Private Sub Click_Boton_Inscribir(ByVal sender As Object, ByVal e As MouseEventArgs)

    Inscribe_Paquete(sender, False)

  End Sub

  Private Sub Click_Boton_Borrar(ByVal sender As Object, ByVal e As MouseEventArgs)

    Inscribe_Paquete(sender, True)

  End Sub

  ''' <summary>
  ''' Inscribe, o da de baja si eliminar, los grupos marcados del paquete del botón. No se inscribe
  ''' un grupo empalmado con uno que el alumno tiene o que marcó antes en la misma vez.
  ''' </summary>
  Private Sub Inscribe_Paquete(ByVal boton As Control, ByVal eliminar As Boolean)

    ' A waiting window covers the form while the checked groups are processed one at a time, and
    ' each result adds one line to the summary message.
    Dim mensaje As String = ""
    Dim esperar As New FEsperar(lab_esperar.Text, Me.Size, Me.Location)
    esperar.Show()
    esperar.Refresh()
    ' Enrolments read fresh from the database seed the overlap list, so the checks use current
    ' data rather than what Load cached.
    Dim ocupados As List(Of GRUPOS) = Regresa_Grupos_Inscritos()

    For Each item As ListViewItem In CType(Regresa_Control_Paquete("", boton), ListView).CheckedItems
      Dim grupo As GRUPOS = item.Tag
      Dim inscripcion As New INSCRIPCION(grupo.clave_materia, grupo.clave_grupo, grupo.rpe_profesor, grupo.nivel, clave_carrera, grupo.nombre_materia, eliminar)
      Dim resultado As String

      ' Overlaps are checked only when enrolling, and groups of the same subject are excluded, so
      ' changing group within a subject is not blocked by the group already held. For example, if
      ' another subject's Monday 7 to 9 group is held and Esta_Empalmado reports an overlap, a
      ' checked Monday 8 to 10 group turns red and never reaches the database.
      If Not eliminar AndAlso ocupados.Exists(Function(otro) otro.clave_materia <> grupo.clave_materia AndAlso Esta_Empalmado(grupo, otro)) Then
        item.BackColor = color_empalmado
        resultado = "Empalmada con otra materia"
      Else
        ' The database result decides the colour and the message. YA_INSCRITA and NO_EXISTE leave
        ' the item's colour unchanged.
        Select Case Inscribe_Grupo_BD(inscripcion, clave_unica, ciclo_inscripcion, periodo_inscripcion, cupo_activo, sqlconexion)
          Case EDO_CONSULTA_BD.CORRECTO
            item.BackColor = If(eliminar, Color.White, color_inscrito)
            resultado = If(eliminar, "Borrada", "Inscrita")
          Case EDO_CONSULTA_BD.YA_INSCRITA
            resultado = "Ya estaba inscrita"
          Case EDO_CONSULTA_BD.NO_EXISTE
            resultado = If(eliminar, "No estaba inscrita", "No existe el grupo")
          Case EDO_CONSULTA_BD.CUPO_LLENO
            item.BackColor = color_saturado
            resultado = "Cupo lleno"
          Case Else
            resultado = "Ocurrió un ERROR en la base de datos"
        End Select
      End If
      ' The group is added whatever the outcome, including a rejection, a failure or a deletion,
      ' so later checked items in this pass are compared against it.
      ocupados.Add(grupo)
      mensaje &= inscripcion.materia & " (" & inscripcion.clave_grupo & "): " & resultado & vbCrLf
    Next

    ' Refreshes DT_Inscripciones after the changes, so unticking an item afterwards restores the
    ' right colour.
    Regresa_Grupos_Inscritos()
    esperar.Close()
    MessageBox.Show(mensaje, If(eliminar, "Borrar", "Inscribir"), MessageBoxButtons.OK, MessageBoxIcon.Information)

  End Sub

  Private Sub b_inscritas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles b_inscritas.Click

    ' Shows the schedule of current enrolments read fresh from the database, with each subject in
    ' its pre-registration colour.
    Mostrar_Dialogo_Horario(Crea_Mapa(Regresa_Grupos_Inscritos()), True, "Materias Inscritas", Color.White, True)

  End Sub

  Private Sub b_preinscritas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles b_preinscritas.Click

    ' Reopens the pre-registered list built in Load. If Load never filled it, this is the empty
    ' list the field was created with.
    Mostrar_Dialogo_PreInscritas(lpreinscritas_lv)

  End Sub

#End Region

End Class
