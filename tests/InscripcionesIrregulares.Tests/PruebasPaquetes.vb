''' <summary>
''' Los botones de los paquetes y los de Mostrar Materias.
''' </summary>
Public Class PruebasPaquetes
    Inherits PruebaVentana

    <Fact>
    Public Sub Habilita_muestra_y_oculta_los_botones_de_su_paquete()
        Dim ventana = Abre("900003")
        Dim caja = Busca(Of CheckBox)(ventana, "ch_M101_01_1001_1")
        ' Each package has three buttons, found by the prefixes b_, b3_ and b4_ joined to the
        ' package name.
        Dim botones = {"b_", "b3_", "b4_"}.Select(Function(p) Busca(Of Button)(ventana, p & "M101_01_1001_1")).ToList()

        caja.Checked = True
        ' The checkbox shows only its own package's buttons; package 02's b_ button stays hidden.
        Clic(caja)
        Assert.All(botones, Sub(b) Assert.True(b.Visible))
        Assert.False(Busca(Of Button)(ventana, "b_M101_02_1001_1").Visible)

        caja.Checked = False
        Clic(caja)
        Assert.All(botones, Sub(b) Assert.False(b.Visible))
    End Sub

    <Fact>
    Public Sub Ver_Horario_dibuja_los_grupos_del_paquete()
        Dim ventana = Abre("900003")
        Dim preinscritas = Busca(Of ListView)(Abiertas(Of FPreinscritas)().Single(), "lv_preinscritas")
        Clic(Busca(Of Button)(ventana, "b4_M201_01_1004_2"))

        ' Last, since loading already opened one FHorario and this one is added after it.
        Dim horario = Abiertas(Of FHorario)().Last()
        Dim celdas = Busca(Of DataGridView)(horario, "dgv_horario").Rows
        Assert.Equal("Horario Paquete No. 1", horario.Text)
        ' Lunes de 17 a 18 se enciman CALCULO II y FISICA; jueves de 16 a 17, ESTRUCTURAS DE DATOS.
        Assert.Equal("CALCULO II (01) / FISICA (01)", celdas(10).Cells(1).Value)
        Assert.Equal("ESTRUCTURAS DE DATOS (01)", celdas(9).Cells(4).Value)
        ' ESTRUCTURAS DE DATOS takes the color of the fifth pre-inscribed row.
        Assert.Equal(preinscritas.Items(4).BackColor, celdas(9).Cells(4).Style.BackColor)
        ' Monday 7 to 8 stays empty because only this package's groups are drawn.
        Assert.Null(celdas(0).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub Inscritas_dibuja_las_inscripciones_que_hay_al_presionar()
        Dim ventana = Abre("900003")
        ' Inserted after loading, so the button must read the database when pressed; the new group
        ' shows in row 2, column 5.
        Consulta("INSERT INTO inscripciones VALUES (@p0, '2011-2012', 'S2', '005', 'M201', '02', 1004, 2)", "900003")

        Busca(Of Button)(ventana, "b_inscritas").PerformClick()

        Dim horario = Abiertas(Of FHorario)().Last()
        Dim celdas = Busca(Of DataGridView)(horario, "dgv_horario").Rows
        Assert.Equal("Materias Inscritas", horario.Text)
        Assert.Equal("ALGEBRA (01)", celdas(0).Cells(4).Value)
        Assert.Equal("CALCULO II (02)", celdas(2).Cells(5).Value)
    End Sub

    <Fact>
    Public Sub Pre_Inscritas_abre_la_lista_aunque_se_cerro_la_de_la_carga()
        Dim ventana = Abre("900003")
        ' Closes the list opened by loading; the button must open a new one with all six subjects.
        Abiertas(Of FPreinscritas)().Single().Close()

        Busca(Of Button)(ventana, "b_preinscritas").PerformClick()

        Assert.Equal(6, Busca(Of ListView)(Abiertas(Of FPreinscritas)().Single(), "lv_preinscritas").Items.Count)
    End Sub

End Class
