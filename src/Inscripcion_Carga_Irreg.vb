' Declares the controls of an enrollment form for irregular students, together with the records
' and codes that form works with. INSCRIPCION holds one subject, group and teacher choice, with
' flags for removal and for whether it is enrolled. GRUPOS holds one offered group: its schedule,
' capacity, teacher and package data, with start and end hours stored as Double. The enums number
' the tables involved, the outcomes of a database query, the kinds of capacity, and how an hour
' relates to a time range.
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class F_InscripcionIrregulares
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control is declared WithEvents, so its events can be handled by methods that use a
    ''' Handles clause for that field.
    ''' </summary>
    Friend WithEvents lab_plan_estudios As System.Windows.Forms.Label
    Friend WithEvents lab_esperar As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lab_carrera As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lab_clave_unica As System.Windows.Forms.Label
    Friend WithEvents lab_alumno As System.Windows.Forms.Label
    Friend WithEvents b_inscritas As System.Windows.Forms.Button
    Friend WithEvents b_preinscritas As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lab_empalmadas As System.Windows.Forms.Label
    Friend WithEvents lab_marcadas As System.Windows.Forms.Label
    Friend WithEvents lab_saturadas As System.Windows.Forms.Label
    Friend WithEvents lab_inscrita As System.Windows.Forms.Label
    Friend WithEvents lab_saturadas1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lab_marcadas1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' The rpe_profesor field is a String here, while GRUPOS stores the same kind of key as an
    ''' Integer.
    ''' </summary>
    Public Structure INSCRIPCION
        Public clave_materia As String
        Public clave_grupo As String
        Public rpe_profesor As String
        Public nivel As Short
        Public clave_carrera As String
        Public materia As String
        Public eliminar As Boolean
        Public inscrita As Boolean

        Public Sub New(ByVal cve_materia As String, ByVal cve_grupo As String, ByVal rpe As String, _
                       ByVal niv As Short, ByVal cve_carrera As String, ByVal nombre As String, ByVal borrar As Boolean)

            clave_materia = cve_materia
            clave_grupo = cve_grupo
            rpe_profesor = rpe
            nivel = niv
            clave_carrera = cve_carrera
            materia = nombre
            eliminar = borrar
            ' The constructor always sets inscrita to False, whatever arguments it gets, so the
            ' enrolled state must be set after construction.
            inscrita = False
        End Sub


    End Structure

    Public Structure GRUPOS

        Public clave_materia As String
        Public nombre_materia As String
        Public clave_grupo As String
        ''' <summary>
        ''' Regresa_RPE turns this Integer into its String form, so 1234 comes back as "1234".
        ''' </summary>
        Public rpe_profesor As Integer
        Public dias As String
        Public hora_inicio As Double
        Public hora_final As Double
        Public cupo_intermedio As Short
        Public nombre_profesor As String
        ''' <summary>
        ''' The constructor never assigns this list, so it stays Nothing until some code sets it.
        ''' </summary>
        Public ptr_list As List(Of F_InscripcionIrregulares.GRUPOS)
        Public paquete As String
        Public materia_comun As String
        Public grupo As String
        Public nivel As Short
        Public capacidad As Short
        Public usada As Boolean

        '**** Esta función agrupa los datos de una materia, grupo y profesor
        Public Sub New(ByVal clave_mat As String, ByVal materia As String, ByVal cve_grupo As String, ByVal rpe As Integer, _
                       ByVal profesor As String, ByVal cupo_medio As Short, ByVal pqt As String, ByVal comun As String, ByVal gpo As String, _
                       ByVal nivel1 As Short, ByVal horai As String, ByVal horaf As String, ByVal dias1 As String, ByVal capacidad1 As Short)

            clave_materia = clave_mat
            nombre_materia = materia
            clave_grupo = cve_grupo
            rpe_profesor = rpe
            nombre_profesor = profesor
            cupo_intermedio = cupo_medio
            paquete = pqt
            materia_comun = comun
            grupo = gpo
            nivel = nivel1
            dias = dias1
            ' horai and horaf come in as strings and are converted implicitly to Double using the
            ' current culture, so "7.5" gives 7.5 where the period is the decimal separator, and
            ' text that is not a number throws InvalidCastException.
            hora_inicio = horai
            hora_final = horaf
            capacidad = capacidad1
            ' Every group starts with usada set to False.
            usada = False

        End Sub

        ''' <summary>
        ''' The getters are Private, so only code inside GRUPOS can call them; outside code reads
        ''' the public fields directly.
        ''' </summary>
        Private Function Regresa_Clave_Materia() As String
            Return clave_materia
        End Function


        Private Function Regresa_Nombre_Materia() As String
            Return nombre_materia
        End Function


        Private Function Regresa_Clave_Grupo() As String
            Return clave_grupo
        End Function


        Private Function Regresa_RPE() As String
            Return rpe_profesor
        End Function


        Private Function Regresa_dias() As String
            Return dias
        End Function


        Private Function Regresa_Inicio() As Double
            Return hora_inicio
        End Function


        Private Function Regresa_Final() As Double
            Return hora_final
        End Function


        Private Function Regresa_Cupo_Intermedio() As Short
            Return cupo_intermedio
        End Function


        Private Function Regresa_Nombre_Profesor() As String
            Return nombre_profesor
        End Function


        Private Function Regresa_Paquete() As String
            Return paquete
        End Function


        Private Function Regresa_Materia_Comun() As String
            Return materia_comun
        End Function

        ''' <summary>
        ''' GRUPOS is a structure, so calling this on a copy, such as an element read through a List
        ''' indexer, changes only that copy.
        ''' </summary>
        Friend Sub Asigna_Clave_Materia(ByVal cve_materia As String)
            clave_materia = cve_materia
        End Sub
    End Structure

    ''' <summary>
    ''' There are no explicit values, so members are numbered 0 to 6 in declaration order, and
    ''' reordering them changes their numbers.
    ''' </summary>
    Public Enum TABLAS_INSCRIP As Integer
        MATERIAS
        MATREVAL
        CICLOS_ESC
        PROFES
        GPOS_TALLER
        NO_PAQUETES
        PREINSCR
    End Enum

    ''' <summary>
    ''' The values run 0 to 4 in declaration order, so ERRORR is 0 and CORRECTO is 1.
    ''' </summary>
    Public Enum EDO_CONSULTA_BD As Integer
        ERRORR
        CORRECTO
        CUPO_LLENO
        NO_EXISTE
        YA_INSCRITA
    End Enum

End Class

''' <summary>
''' NADA is set to -1, so it stays apart from the real values TOTAL (0) and INTERMEDIO (1).
''' </summary>
Public Enum CUPOS As Integer
    NADA = -1
    TOTAL = 0
    INTERMEDIO = 1
End Enum

''' <summary>
''' Every member has an explicit value from 0 to 6, so reordering the members leaves their numbers
''' unchanged.
''' </summary>
Public Enum HORA As Integer
    ESTA_FUERA_HORAS = 0
    ESTA_ENMEDIO = 1
    ESTA_DESPUES_HORA_FINAL = 2
    ESTA_ANTES_HORA_INICIAL = 3
    ESTA_ANTES_HORA_INICIAL_DESPUES_HORA_FINAL = 4
    ESTA_IGUAL = 5
    ABARCA_UNA_HORA = 6
End Enum
