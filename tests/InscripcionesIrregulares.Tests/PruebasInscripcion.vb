''' <summary>
''' Marcar, Inscribir y Borrar los grupos de un paquete, y las reglas de cupo, empalme y materia ya inscrita.
''' </summary>
Public Class PruebasInscripcion
    Inherits PruebaVentana

    ''' <summary>
    ''' Habilita el paquete, marca los grupos de esas materias y presiona el botón con ese prefijo.
    ''' </summary>
    Private Function Presiona(ByVal ventana As Form, ByVal boton As String, ByVal paquete As String, ByVal ParamArray materias() As String) As ListView
        ' Steps run in this order: tick the package checkbox and click it so its buttons appear,
        ' mark exactly the named subjects while unmarking the rest, then click the button named
        ' prefix plus package, for example b_ plus M101_01_1001_1 gives b_M101_01_1001_1.
        Dim lista = Busca(Of ListView)(ventana, paquete)
        Dim caja = Busca(Of CheckBox)(ventana, "ch_" & paquete)
        caja.Checked = True
        Clic(caja)
        For Each item As ListViewItem In lista.Items
            item.Checked = materias.Contains(item.Text)
        Next
        Clic(Busca(Of Button)(ventana, boton & paquete))
        Return lista
    End Function

    Private Shared Function Inscritas(ByVal clave_unica As String, ByVal materia As String) As Long
        ' Counts rows straight in the database, so a test checks what was written apart from what
        ' the window paints.
        Return Consulta("SELECT COUNT(*) FROM inscripciones WHERE clave_unica = @p0 AND clave_materia = @p1", clave_unica, materia)
    End Function

    Private Shared Function Color_Leyenda(ByVal ventana As Form, ByVal leyenda As String) As Color
        ' Tests compare against the legend labels instead of fixed colors.
        Return Busca(Of Label)(ventana, leyenda).BackColor
    End Function

    <Fact>
    Public Sub Marcar_pinta_el_grupo_y_desmarcar_le_regresa_su_color()
        Dim ventana = Abre("900003")
        Dim lista = Busca(Of ListView)(ventana, "M101_01_1001_1")

        ' Setting Checked directly, with no click, is enough to paint the marked color.
        lista.Items(0).Checked = True
        lista.Items(1).Checked = True
        Assert.Equal(Color_Leyenda(ventana, "lab_marcadas"), lista.Items(0).BackColor)
        Assert.Equal(Color_Leyenda(ventana, "lab_marcadas"), lista.Items(1).BackColor)

        lista.Items(0).Checked = False
        ' Unmarking restores the earlier state: white for CALCULO I, the inscribed color for
        ' ALGEBRA, which this student already has.
        lista.Items(1).Checked = False
        Assert.Equal(Color.White, lista.Items(0).BackColor)
        Assert.Equal(Color_Leyenda(ventana, "lab_inscrita"), lista.Items(1).BackColor)
    End Sub

    <Fact>
    Public Sub Inscribir_inscribe_los_grupos_marcados()
        Dim ventana = Abre("900004")

        Dim lista = Presiona(ventana, "b_", "M101_01_1001_1", "CALCULO I", "PROGRAMACION")

        ' One box covers the whole press, one line per marked group in list order, each ending in
        ' vbCrLf.
        Assert.Equal({"CALCULO I (01): Inscrita" & vbCrLf & "PROGRAMACION (01): Inscrita" & vbCrLf}, Mensajes)
        Assert.Equal(1, Inscritas("900004", "M101"))
        Assert.Equal(1, Inscritas("900004", "M103"))
        Assert.Equal(Color_Leyenda(ventana, "lab_inscrita"), lista.Items(0).BackColor)
        Assert.Equal(Color_Leyenda(ventana, "lab_inscrita"), lista.Items(2).BackColor)
    End Sub

    <Fact>
    Public Sub Borrar_da_de_baja_los_grupos_marcados_que_tiene_el_alumno()
        Dim ventana = Abre("900005")

        Dim lista = Presiona(ventana, "b3_", "M101_01_1001_1", "CALCULO I", "ALGEBRA")

        Assert.Equal({"CALCULO I (01): No estaba inscrita" & vbCrLf & "ALGEBRA (01): Borrada" & vbCrLf}, Mensajes)
        Assert.Equal(0, Inscritas("900005", "M102"))
        Assert.Equal(Color.White, lista.Items(1).BackColor)
    End Sub

    <Theory>
    <InlineData("900006", "2011-2012", "M101_02_1001_1", "PROGRAMACION", "M103")>
    <InlineData("900007", "2012-2013", "M101_01_1001_1", "CALCULO I", "M101")>
    Public Sub Un_grupo_lleno_segun_el_cupo_del_ciclo_no_se_inscribe(ByVal clave_unica As String, ByVal ciclo As String, ByVal paquete As String, _
                                                                   ByVal materia As String, ByVal clave_materia As String)
        ' The same group is refused in two cycles, so the quota applied depends on the cycle
        ' passed to Abre.
        Dim ventana = Abre(clave_unica, ciclo)

        Dim lista = Presiona(ventana, "b_", paquete, materia)

        ' The group number comes from the second column of the refused item, which stays checked
        ' and takes the lab_saturadas color.
        Assert.Equal({materia & " (" & lista.CheckedItems(0).SubItems(1).Text & "): Cupo lleno" & vbCrLf}, Mensajes)
        Assert.Equal(0, Inscritas(clave_unica, clave_materia))
        Assert.Equal(Color_Leyenda(ventana, "lab_saturadas"), lista.CheckedItems(0).BackColor)
    End Sub

    <Fact>
    Public Sub Un_grupo_empalmado_con_otro_marcado_no_se_inscribe()
        ' El alumno tiene ESTRUCTURAS DE DATOS 02 de 15 a 16, que termina cuando empieza CALCULO II 01.
        Dim ventana = Abre("900008")

        ' ESTRUCTURAS DE DATOS ends at 16, just as CALCULO II begins, yet CALCULO II is inscribed;
        ' FISICA is then refused for clashing with CALCULO II, marked in the same press.
        Dim lista = Presiona(ventana, "b_", "M201_01_1004_2", "CALCULO II", "FISICA")

        Assert.Equal({"CALCULO II (01): Inscrita" & vbCrLf & "FISICA (01): Empalmada con otra materia" & vbCrLf}, Mensajes)
        Assert.Equal(0, Inscritas("900008", "M203"))
        Assert.Equal(Color_Leyenda(ventana, "lab_empalmadas"), lista.Items(2).BackColor)
    End Sub

    <Fact>
    Public Sub Un_grupo_de_una_materia_que_ya_tiene_no_se_inscribe()
        Dim ventana = Abre("900001")

        ' This student already has ALGEBRA in group 01, so group 02 is refused and the count stays
        ' at 1.
        Presiona(ventana, "b_", "M101_02_1001_1", "ALGEBRA")

        Assert.Equal({"ALGEBRA (02): Ya estaba inscrita" & vbCrLf}, Mensajes)
        Assert.Equal(1, Inscritas("900001", "M102"))
    End Sub

    <Fact>
    Public Sub Un_error_de_la_base_de_datos_se_informa_y_no_inscribe()
        Dim ventana = Abre("900009")

        ' The test data for student 900009 make the write fail; the group keeps its marked color
        ' and nothing is stored.
        Dim lista = Presiona(ventana, "b_", "M101_01_1001_1", "CALCULO I")

        Assert.Equal({"CALCULO I (01): Ocurrió un ERROR en la base de datos" & vbCrLf}, Mensajes)
        Assert.Equal(0, Inscritas("900009", "M101"))
        Assert.Equal(Color_Leyenda(ventana, "lab_marcadas"), lista.Items(0).BackColor)
    End Sub

End Class
