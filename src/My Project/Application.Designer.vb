Namespace My

    'El programa arranca con la ventana de inscripción de su constructor sin argumentos.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        'Main llama a SetCompatibleTextRenderingDefault con este valor: con el dibujo de texto de
        'TextRenderer, Mono deja en blanco las etiquetas AutoSize de los datos del alumno.
        Protected Shared Shadows ReadOnly Property UseCompatibleTextRendering() As Boolean
            Get
                Return True
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Inscripciones_Irregulares.My.Forms.F_InscripcionIrregulares
        End Sub
    End Class

End Namespace
