Partial Class F_InscripcionIrregulares
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lab_generacion = New System.Windows.Forms.Label
        Me.lab_plan_estudios = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lab_carrera = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.MenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CambiarNivelDeInscripciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CambiarTipoDeCupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lab_esperar = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lab_clave_unica = New System.Windows.Forms.Label
        Me.lab_alumno = New System.Windows.Forms.Label
        Me.b_inscritas = New System.Windows.Forms.Button
        Me.b_preinscritas = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.pb_alumno = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lab_empalmadas = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lab_marcadas = New System.Windows.Forms.Label
        Me.lab_saturadas = New System.Windows.Forms.Label
        Me.lab_inscrita = New System.Windows.Forms.Label
        Me.lab_marcadas1 = New System.Windows.Forms.Label
        Me.lab_saturadas1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pb_alumno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(257, 24)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nombre Alumno"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(121, 59)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Generación"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(91, 87)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Plan de Estudios"
        '
        'lab_generacion
        '
        Me.lab_generacion.AutoSize = True
        Me.lab_generacion.BackColor = System.Drawing.Color.White
        Me.lab_generacion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_generacion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_generacion.Location = New System.Drawing.Point(194, 58)
        Me.lab_generacion.Margin = New System.Windows.Forms.Padding(5, 2, 3, 0)
        Me.lab_generacion.Name = "lab_generacion"
        Me.lab_generacion.Size = New System.Drawing.Size(16, 17)
        Me.lab_generacion.TabIndex = 0
        Me.lab_generacion.Text = "?"
        Me.lab_generacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lab_plan_estudios
        '
        Me.lab_plan_estudios.AutoSize = True
        Me.lab_plan_estudios.BackColor = System.Drawing.Color.White
        Me.lab_plan_estudios.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_plan_estudios.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_plan_estudios.Location = New System.Drawing.Point(194, 86)
        Me.lab_plan_estudios.Margin = New System.Windows.Forms.Padding(5, 2, 3, 0)
        Me.lab_plan_estudios.Name = "lab_plan_estudios"
        Me.lab_plan_estudios.Size = New System.Drawing.Size(16, 17)
        Me.lab_plan_estudios.TabIndex = 0
        Me.lab_plan_estudios.Text = "?"
        Me.lab_plan_estudios.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(257, 65)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Carrera"
        '
        'lab_carrera
        '
        Me.lab_carrera.BackColor = System.Drawing.Color.White
        Me.lab_carrera.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_carrera.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_carrera.Location = New System.Drawing.Point(259, 85)
        Me.lab_carrera.Margin = New System.Windows.Forms.Padding(5, 2, 3, 0)
        Me.lab_carrera.Name = "lab_carrera"
        Me.lab_carrera.Size = New System.Drawing.Size(345, 15)
        Me.lab_carrera.TabIndex = 0
        Me.lab_carrera.Text = "?"
        Me.lab_carrera.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(119, 28)
        Me.Label3.Margin = New System.Windows.Forms.Padding(12, 12, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Clave Única"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(5, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1274, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'MenuToolStripMenuItem
        '
        Me.MenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CambiarNivelDeInscripciónToolStripMenuItem, Me.CambiarTipoDeCupoToolStripMenuItem})
        Me.MenuToolStripMenuItem.Name = "MenuToolStripMenuItem"
        Me.MenuToolStripMenuItem.Size = New System.Drawing.Size(106, 20)
        Me.MenuToolStripMenuItem.Text = "Elige Opciones"
        '
        'CambiarNivelDeInscripciónToolStripMenuItem
        '
        Me.CambiarNivelDeInscripciónToolStripMenuItem.Name = "CambiarNivelDeInscripciónToolStripMenuItem"
        Me.CambiarNivelDeInscripciónToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CambiarNivelDeInscripciónToolStripMenuItem.Text = "Cambiar Nivel de Taller"
        '
        'CambiarTipoDeCupoToolStripMenuItem
        '
        Me.CambiarTipoDeCupoToolStripMenuItem.Name = "CambiarTipoDeCupoToolStripMenuItem"
        Me.CambiarTipoDeCupoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CambiarTipoDeCupoToolStripMenuItem.Text = "Cambiar Tipo de Cupo"
        Me.CambiarTipoDeCupoToolStripMenuItem.Visible = False
        '
        'lab_esperar
        '
        Me.lab_esperar.BackColor = System.Drawing.Color.White
        Me.lab_esperar.Font = New System.Drawing.Font("Berlin Sans FB", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_esperar.Location = New System.Drawing.Point(1, 922)
        Me.lab_esperar.Name = "lab_esperar"
        Me.lab_esperar.Size = New System.Drawing.Size(1260, 29)
        Me.lab_esperar.TabIndex = 0
        Me.lab_esperar.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "VALIDANDO SU INSCRIPCIÓN, ESPERE . . . ."
        Me.lab_esperar.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lab_esperar.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(7, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(201, 19)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "1.- Habilita el Paquete."
        '
        'lab_clave_unica
        '
        Me.lab_clave_unica.AutoSize = True
        Me.lab_clave_unica.BackColor = System.Drawing.Color.White
        Me.lab_clave_unica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_clave_unica.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_clave_unica.Location = New System.Drawing.Point(194, 25)
        Me.lab_clave_unica.Margin = New System.Windows.Forms.Padding(5, 2, 3, 0)
        Me.lab_clave_unica.Name = "lab_clave_unica"
        Me.lab_clave_unica.Size = New System.Drawing.Size(16, 17)
        Me.lab_clave_unica.TabIndex = 0
        Me.lab_clave_unica.Text = "?"
        Me.lab_clave_unica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lab_alumno
        '
        Me.lab_alumno.BackColor = System.Drawing.Color.White
        Me.lab_alumno.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_alumno.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_alumno.Location = New System.Drawing.Point(258, 42)
        Me.lab_alumno.Margin = New System.Windows.Forms.Padding(5, 2, 3, 0)
        Me.lab_alumno.Name = "lab_alumno"
        Me.lab_alumno.Size = New System.Drawing.Size(345, 15)
        Me.lab_alumno.TabIndex = 0
        Me.lab_alumno.Text = "?"
        Me.lab_alumno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'b_inscritas
        '
        Me.b_inscritas.ForeColor = System.Drawing.Color.Blue
        Me.b_inscritas.Location = New System.Drawing.Point(10, 27)
        Me.b_inscritas.Name = "b_inscritas"
        Me.b_inscritas.Size = New System.Drawing.Size(130, 30)
        Me.b_inscritas.TabIndex = 3
        Me.b_inscritas.Text = "Inscritas horas/dias"
        Me.b_inscritas.UseVisualStyleBackColor = True
        '
        'b_preinscritas
        '
        Me.b_preinscritas.ForeColor = System.Drawing.Color.Blue
        Me.b_preinscritas.Location = New System.Drawing.Point(10, 69)
        Me.b_preinscritas.Name = "b_preinscritas"
        Me.b_preinscritas.Size = New System.Drawing.Size(130, 28)
        Me.b_preinscritas.TabIndex = 3
        Me.b_preinscritas.Text = "Pre-Inscritas"
        Me.b_preinscritas.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(637, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 112)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Instrucciones.-"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "3.- Presiona Inscribir."
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(7, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(201, 18)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "2.- Selecciona las Materias."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lab_generacion)
        Me.GroupBox2.Controls.Add(Me.lab_clave_unica)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lab_carrera)
        Me.GroupBox2.Controls.Add(Me.lab_alumno)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lab_plan_estudios)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.pb_alumno)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(17, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(614, 112)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos del Alumno"
        '
        'pb_alumno
        '
        Me.pb_alumno.BackColor = System.Drawing.Color.White
        Me.pb_alumno.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_alumno.Image = My.Resources.Resources.nfoto
        Me.pb_alumno.Location = New System.Drawing.Point(11, 21)
        Me.pb_alumno.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.pb_alumno.Name = "pb_alumno"
        Me.pb_alumno.Size = New System.Drawing.Size(72, 85)
        Me.pb_alumno.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_alumno.TabIndex = 0
        Me.pb_alumno.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lab_empalmadas)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.lab_marcadas)
        Me.GroupBox3.Controls.Add(Me.lab_saturadas)
        Me.GroupBox3.Controls.Add(Me.lab_inscrita)
        Me.GroupBox3.Controls.Add(Me.lab_marcadas1)
        Me.GroupBox3.Controls.Add(Me.lab_saturadas1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(852, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 112)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Colores Materias.-"
        '
        'lab_empalmadas
        '
        Me.lab_empalmadas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_empalmadas.Location = New System.Drawing.Point(9, 43)
        Me.lab_empalmadas.Name = "lab_empalmadas"
        Me.lab_empalmadas.Size = New System.Drawing.Size(27, 17)
        Me.lab_empalmadas.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(42, 45)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 14)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Empalmadas"
        '
        'lab_marcadas
        '
        Me.lab_marcadas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_marcadas.Location = New System.Drawing.Point(9, 85)
        Me.lab_marcadas.Name = "lab_marcadas"
        Me.lab_marcadas.Size = New System.Drawing.Size(27, 17)
        Me.lab_marcadas.TabIndex = 4
        '
        'lab_saturadas
        '
        Me.lab_saturadas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_saturadas.Location = New System.Drawing.Point(9, 64)
        Me.lab_saturadas.Name = "lab_saturadas"
        Me.lab_saturadas.Size = New System.Drawing.Size(27, 17)
        Me.lab_saturadas.TabIndex = 4
        '
        'lab_inscrita
        '
        Me.lab_inscrita.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_inscrita.Location = New System.Drawing.Point(9, 22)
        Me.lab_inscrita.Name = "lab_inscrita"
        Me.lab_inscrita.Size = New System.Drawing.Size(27, 17)
        Me.lab_inscrita.TabIndex = 4
        '
        'lab_marcadas1
        '
        Me.lab_marcadas1.AutoSize = True
        Me.lab_marcadas1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_marcadas1.Location = New System.Drawing.Point(42, 87)
        Me.lab_marcadas1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.lab_marcadas1.Name = "lab_marcadas1"
        Me.lab_marcadas1.Size = New System.Drawing.Size(121, 14)
        Me.lab_marcadas1.TabIndex = 0
        Me.lab_marcadas1.Text = "Marcadas para Inscribir"
        '
        'lab_saturadas1
        '
        Me.lab_saturadas1.AutoSize = True
        Me.lab_saturadas1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_saturadas1.Location = New System.Drawing.Point(41, 68)
        Me.lab_saturadas1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.lab_saturadas1.Name = "lab_saturadas1"
        Me.lab_saturadas1.Size = New System.Drawing.Size(57, 14)
        Me.lab_saturadas1.TabIndex = 0
        Me.lab_saturadas1.Text = "Saturadas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(41, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Inscritas"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(18, 83)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 14)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Terminar"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.b_inscritas)
        Me.GroupBox4.Controls.Add(Me.b_preinscritas)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(1027, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(152, 112)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Mostrar Materias.-"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PictureBox1)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(1185, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(91, 112)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Salir .-"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.salir_n
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(15, 33)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 41)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'F_InscripcionIrregulares
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.AutoScrollMinSize = New System.Drawing.Size(5, 5)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1284, 966)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lab_esperar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1290, 992)
        Me.MinimumSize = New System.Drawing.Size(1290, 992)
        Me.Name = "F_InscripcionIrregulares"
        Me.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "INSCRIPCIONES POR PAQUETE"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pb_alumno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarNivelDeInscripciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarTipoDeCupoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pb_alumno As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lab_generacion As System.Windows.Forms.Label
End Class
