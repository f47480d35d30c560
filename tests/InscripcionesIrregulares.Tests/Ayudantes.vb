Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Arranca el sustituto de SQL Server de stubs/ con el esquema, los datos de muestra y los de estas pruebas.
''' </summary>
Public Class ServidorPruebas
    Implements IDisposable

    ''' <summary>
    ''' Points at port 14331 on the loopback address, the same port passed to the server process in
    ''' the constructor, so the window under test and Consulta both reach the database that server
    ''' loaded.
    ''' </summary>
    Public Const CADENA As String = "Data Source=127.0.0.1,14331;Initial Catalog=Inscripciones;User ID=inscripciones;Password=inscripciones"
    Private ReadOnly proceso As Process

    Public Sub New()
        ' Walks up from the test output folder, one parent at a time, until it reaches a folder
        ' that contains stubs; the loop has no other exit.
        Dim raiz As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(raiz, "stubs"))
            raiz = Path.GetDirectoryName(raiz.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim proyecto As String = Path.Combine(raiz, "stubs", "ServidorSql")
        ' Builds the server project in Release and waits for the build to finish, so the dll
        ' started next exists and matches its sources.
        Process.Start(New ProcessStartInfo("dotnet", "build -c Release """ & proyecto & """") With {.UseShellExecute = False}).WaitForExit()
        ' Starts the server with the port, then three scripts in order: the schema from src, the
        ' sample data from stubs, then DatosPruebas.sql from the test output folder; each argument
        ' is quoted so paths with spaces stay whole.
        proceso = Process.Start(New ProcessStartInfo("dotnet", String.Join(" ", {Path.Combine(proyecto, "bin", "Release", "net10.0", "ServidorSql.dll"), "14331", _
            Path.Combine(raiz, "src", "BaseDatos", "Esquema.sql"), Path.Combine(raiz, "stubs", "DatosMuestra.sql"), _
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DatosPruebas.sql")}.Select(Function(a) """" & a & """"))) _
            With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the server prints a line starting with "escuchando", so no test connects
        ' before it listens; standard output is redirected only for this check.
        Do Until proceso.StandardOutput.ReadLine().StartsWith("escuchando")
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Killing the process discards every change the tests wrote; the next fixture reloads all
        ' three scripts.
        proceso.Kill()
    End Sub
End Class

''' <summary>
''' Every class marked Collection("Ventana") shares one ServidorPruebas, and with parallelization
''' disabled the tests run one at a time against the same database and the same
''' Application.OpenForms.
''' </summary>
<CollectionDefinition("Ventana")>
Public Class ColeccionVentana
    Implements ICollectionFixture(Of ServidorPruebas)
End Class

''' <summary>
''' Abre la ventana como la abre un programa anfitrión y la maneja por sus controles.
''' </summary>
<Collection("Ventana")>
Public MustInherit Class PruebaVentana
    Implements IDisposable

    ''' <summary>
    ''' Holds the text of each message box in the order it was closed.
    ''' </summary>
    Protected Mensajes As New List(Of String)

    ''' <summary>
    ''' Corre la acción; un reloj cierra cada MessageBox que aparezca y guarda su texto en Mensajes.
    ''' </summary>
    Protected Sub Con_Mensajes(ByVal accion As Action)
        ' A Windows Forms timer ticks only while messages are pumped, which a modal MessageBox
        ' does; that is how a tick can close a box while accion is still blocked inside it.
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   ' OpenForms is copied to a list first because closing a form
                                   ' changes that collection.
                                   For Each forma As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If forma.GetType().Name = "MessageBoxForm" Then
                                           ' The form type name and the non-public field name come
                                           ' from the Windows Forms implementation the tests run
                                           ' on, reached through reflection.
                                           Mensajes.Add(forma.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(forma))
                                           forma.Close()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        accion()
        ' Pumps pending messages once more so a final tick runs before the timer stops.
        Application.DoEvents()
        reloj.Stop()
    End Sub

    ''' <summary>
    ''' Shows the window inside Con_Mensajes, so message boxes raised while it loads land in
    ''' Mensajes.
    ''' </summary>
    Protected Function Abre(ByVal clave_unica As String, Optional ByVal ciclo As String = "2011-2012", Optional ByVal cadena As String = ServidorPruebas.CADENA) As F_InscripcionIrregulares
        Dim ventana As New F_InscripcionIrregulares(clave_unica, "005", ciclo, "S2", "2007", cadena, "pruebas")
        Con_Mensajes(AddressOf ventana.Show)
        Return ventana
    End Function

    Protected Shared Function Busca(Of T As Control)(ByVal ventana As Form, ByVal nombre As String) As T
        ' Searches nested controls too; it returns Nothing when no control has that name, which
        ' tests use to assert that a panel was never built.
        Return ventana.Controls.Find(nombre, True).Cast(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Un clic del ratón: los paquetes unen sus manejadores a MouseClick.
    ''' </summary>
    Protected Sub Clic(ByVal control As Control)
        ' Raises MouseClick with one left click at (1, 1); an exception from a handler comes back
        ' wrapped in TargetInvocationException.
        Con_Mensajes(Sub() GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
                            .Invoke(control, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)}))
    End Sub

    Protected Shared Function Abiertas(Of T As Form)() As List(Of T)
        ' Tests use this to reach the dialogs the window opens on its own.
        Return Application.OpenForms.OfType(Of T)().ToList()
    End Function

    ''' <summary>
    ''' Lee o escribe la base de datos del sustituto; los valores van en @p0, @p1...
    ''' </summary>
    Protected Shared Function Consulta(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        ' Opens a new connection per call; ExecuteScalar returns the first column of the first
        ' row, or Nothing when there is no row.
        Using conexion As New SqlConnection(ServidorPruebas.CADENA)
            conexion.Open()
            Dim comando As New SqlCommand(sql, conexion)
            For i As Integer = 0 To valores.Length - 1
                ' Values bind by position: the first becomes @p0, the second @p1.
                comando.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Return comando.ExecuteScalar()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes every form after each test, copying the list first, and DoEvents lets the closes
        ' run so the next test starts with no forms open.
        For Each forma As Form In Application.OpenForms.Cast(Of Form)().ToList()
            forma.Close()
        Next
        Application.DoEvents()
    End Sub
End Class
