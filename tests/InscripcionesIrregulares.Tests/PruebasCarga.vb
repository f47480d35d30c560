''' <summary>
''' La ventana cargada para un alumno: sus datos, sus paquetes y los diálogos de preinscritas y horario.
''' </summary>
Public Class PruebasCarga
    Inherits PruebaVentana

    <Fact>
    Public Sub La_ventana_muestra_al_alumno_con_sus_paquetes_y_dialogos()
        ' Loads student 900001 in the default cycle, using rows from the sample and test scripts.
        Dim ventana = Abre("900001")

        ' Loading this student raised no message box.
        Assert.Empty(Mensajes)
        Assert.Equal({"900001", "ALUMNO CARGA", "2008", "2007", "INGENIERIA EN COMPUTACION"}, _
                     {"lab_clave_unica", "lab_alumno", "lab_generacion", "lab_plan_estudios", "lab_carrera"}.Select(Function(n) Busca(Of Label)(ventana, n).Text))

        ' Un renglón por nivel y una columna por número de paquete.
        Dim panel = Busca(Of TableLayoutPanel)(ventana, "panel")
        ' A package's column is its package number, so package 01 sits in column 1 and package 02
        ' in column 2.
        Assert.Equal("t1_M101_01_1001_1", panel.GetControlFromPosition(1, 0).Name)
        Assert.Equal("t1_M101_02_1001_1", panel.GetControlFromPosition(2, 0).Name)
        Assert.Equal("t1_M201_01_1004_2", panel.GetControlFromPosition(1, 1).Name)
        Assert.Equal("t1_M201_02_1004_2", panel.GetControlFromPosition(2, 1).Name)
        Dim lista = Busca(Of ListView)(ventana, "M101_01_1001_1")
        Assert.Equal({"CALCULO I", "ALGEBRA", "PROGRAMACION"}, lista.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' Inside its cell, each package's list sits in column 0, row 1 of its own inner table.
        Assert.Equal(New TableLayoutPanelCellPosition(0, 1), CType(lista.Parent, TableLayoutPanel).GetPositionFromControl(lista))
        ' ALGEBRA, which this student already has, takes the lab_inscrita legend color, while a
        ' group not inscribed stays white.
        Assert.Equal(Busca(Of Label)(ventana, "lab_inscrita").BackColor, lista.Items(1).BackColor)
        Assert.Equal(Color.White, lista.Items(0).BackColor)

        ' Loading also opens exactly one FPreinscritas; Single fails on zero or on more than one.
        Dim preinscritas = Busca(Of ListView)(Abiertas(Of FPreinscritas)().Single(), "lv_preinscritas")
        Assert.Equal({"M101", "M102", "M103", "M201", "M202", "M203"}, preinscritas.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' Each of the six subjects gets its own color.
        Assert.Equal(6, preinscritas.Items.Cast(Of ListViewItem)().Select(Function(i) i.BackColor).Distinct().Count())
        Assert.Equal("ALGEBRA", preinscritas.Items(1).SubItems(1).Text)

        ' Lunes de 7 a 8: CALCULO I grupo 01, en el color de M101.
        Dim celda = Busca(Of DataGridView)(Abiertas(Of FHorario)().Single(), "dgv_horario").Rows(0).Cells(1)
        Assert.Equal("CALCULO I (01)", celda.Value)
        Assert.Equal(preinscritas.Items(0).BackColor, celda.Style.BackColor)
    End Sub

    <Fact>
    Public Sub Un_alumno_desconocido_o_una_consulta_fallida_dan_el_mensaje_de_error()
        Dim ventana = Abre("999999")
        ' Port 1 with a two-second timeout makes the query fail without a usable server.
        Dim sin_conexion = Abre("900001", cadena:="Data Source=127.0.0.1,1;Connect Timeout=2;User ID=x;Password=x")

        ' Both failures produce the same text, one box per window, in the order the windows were
        ' opened.
        Assert.Equal({"Ocurrió un ERROR al consultar los datos del Alumno", "Ocurrió un ERROR al consultar los datos del Alumno"}, Mensajes)
        Assert.Null(Busca(Of TableLayoutPanel)(ventana, "panel"))

        ' Los botones de Mostrar Materias abren sus diálogos vacíos, sin tirar el programa.
        Busca(Of Button)(sin_conexion, "b_preinscritas").PerformClick()
        Busca(Of Button)(sin_conexion, "b_inscritas").PerformClick()
        ' After a failed load the pre-inscribed list opens empty, and the schedule dialog still
        ' opens with its title.
        Assert.Empty(Busca(Of ListView)(Abiertas(Of FPreinscritas)().Single(), "lv_preinscritas").Items)
        Assert.Equal("Materias Inscritas", Abiertas(Of FHorario)().Single().Text)
    End Sub

    <Fact>
    Public Sub Un_alumno_sin_materias_preinscritas_recibe_su_mensaje()
        Dim ventana = Abre("900002")

        ' Student 900002 has no pre-inscribed subjects, so loading stops with this message and
        ' builds no panel.
        Assert.Equal({"NO Tienes Materias PreInscritas"}, Mensajes)
        Assert.Null(Busca(Of TableLayoutPanel)(ventana, "panel"))
    End Sub

End Class
