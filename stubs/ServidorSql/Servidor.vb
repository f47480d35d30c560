' Sustituto de SQL Server para desarrollo y pruebas: un servidor TDS mínimo que
' entrega cada sentencia a una base SQLite en memoria.
' Uso: ServidorSql <puerto> <archivo.sql> [<archivo.sql> ...]
' El primer archivo es el esquema y los siguientes los datos.

Module Servidor
  Private bd As SqliteConnection
  Private ReadOnly candado As New Object

  Sub Main(args As String())
    If args.Length < 2 Then
      Console.Error.WriteLine("uso: ServidorSql <puerto> <archivo.sql> [<archivo.sql> ...]")
      Environment.Exit(2)
    End If
    bd = New SqliteConnection("Data Source=:memory:")
    bd.Open()
    For Each archivo In args.Skip(1)
      Try
        Using cmd = bd.CreateCommand()
          cmd.CommandText = File.ReadAllText(archivo)
          cmd.ExecuteNonQuery()
        End Using
      Catch ex As Exception
        Console.Error.WriteLine("error al cargar " & archivo & ": " & ex.Message)
        Environment.Exit(1)
      End Try
    Next
    Dim oyente As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
    oyente.Start()
    Console.WriteLine("escuchando en 127.0.0.1:" & args(0))
    Console.Out.Flush()
    Do
      Dim cliente = oyente.AcceptTcpClient()
      Dim hilo As New Thread(Sub() Atender(cliente))
      hilo.IsBackground = True
      hilo.Start()
    Loop
  End Sub

  ' Atiende una conexión hasta que el cliente la cierra.
  Private Sub Atender(cliente As TcpClient)
    Try
      Using cliente
        cliente.NoDelay = True
        Dim canal As New CanalTds(cliente.GetStream())
        Dim tipo As Byte
        Do
          Dim m = canal.LeerMensaje(tipo)
          If m Is Nothing Then Exit Do
          Dim datos As Byte()
          Select Case tipo
            Case 18 : datos = Respuesta.Prelogin()
            Case 16
              Dim tamano As Integer
              canal.Enviar(Respuesta.Login(m, tamano))
              canal.TamanoPaquete = tamano
              Continue Do
            Case 1 ' lote SQL: ALL_HEADERS y luego el texto en UTF-16
              Dim salto = BitConverter.ToInt32(m, 0)
              ' Statements are split on semicolons and run in SQLite's dialect, so T-SQL that
              ' SQLite rejects fails here even where SQL Server would run it.
              datos = Ejecutar(Encoding.Unicode.GetString(m, salto, m.Length - salto), Nothing, False)
            Case 3 : datos = EjecutarRpc(m)
            Case 6 ' atención: se confirma con DONE_ATTN
              Dim r As New Respuesta
              r.Done(&HFD, &H20, 0, 0)
              datos = r.Bytes()
            Case Else : datos = Respuesta.Fallo("tipo de mensaje TDS no admitido: " & tipo, &HFD)
          End Select
          ' Confirmación de reinicio de conexión (ENVCHANGE 18) si el cliente lo pidió.
          If canal.Reinicio Then datos = New Byte() {&HE3, 3, 0, 18, 0, 0}.Concat(datos).ToArray()
          canal.Enviar(datos)
        Loop
      End Using
    Catch ex As Exception
      If Not TypeOf ex Is IOException AndAlso Not TypeOf ex Is SocketException Then Console.Error.WriteLine("error en la conexión: " & ex.ToString())
    End Try
  End Sub

  ' Llamada RPC: solo sp_executesql (por nombre o ProcID 10).
  Private Function EjecutarRpc(m As Byte()) As Byte()
    Dim texto As String = Nothing, parametros As New Dictionary(Of String, Object)
    Try
      Dim l As New BinaryReader(New MemoryStream(m))
      l.ReadBytes(l.ReadInt32() - 4) ' ALL_HEADERS
      Dim largo = l.ReadUInt16()
      Dim nombre = If(largo = &HFFFF, "#" & l.ReadUInt16(), Encoding.Unicode.GetString(l.ReadBytes(largo * 2)))
      l.ReadUInt16() ' opciones
      If nombre <> "#10" AndAlso Not nombre.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
        Throw New NotSupportedException("procedimiento no admitido: " & nombre)
      End If
      Dim n = 0
      While l.BaseStream.Position < m.Length
        Dim largoNombre = l.ReadByte()
        ' SQL Server executes every call in a batched RPC request, but here only the first call
        ' runs and the rest are dropped.
        If largoNombre = &H80 OrElse largoNombre = &HFF Then Exit While ' otra llamada en el lote: se ignora
        Dim nombreParam = Encoding.Unicode.GetString(l.ReadBytes(largoNombre * 2))
        l.ReadByte() ' estado
        Dim valor = LeerValor(l)
        n += 1
        If n = 1 Then
          texto = Respuesta.ATexto(valor)
        ElseIf n > 2 Then ' el segundo es la cadena de declaraciones
          If Not nombreParam.StartsWith("@") Then nombreParam = "@" & nombreParam
          parametros(nombreParam) = valor
        End If
      End While
    Catch ex As Exception
      Return Respuesta.Fallo(ex.Message, &HFE)
    End Try
    Return Ejecutar(texto, parametros, True)
  End Function

  ' Lee TYPE_INFO y el valor de un parámetro RPC.
  Private Function LeerValor(l As BinaryReader) As Object
    Dim tipo = l.ReadByte()
    Select Case tipo
      Case &H26, &H68, &H6D ' INTN, BITN, FLTN
        l.ReadByte()
        Dim n = l.ReadByte()
        If n = 0 Then Return DBNull.Value
        Dim b = l.ReadBytes(n)
        If tipo = &H68 Then Return b(0) <> 0
        If tipo = &H6D Then Return If(n = 4, BitConverter.ToSingle(b, 0), BitConverter.ToDouble(b, 0))
        If n = 1 Then Return CInt(b(0))
        If n = 2 Then Return CInt(BitConverter.ToInt16(b, 0))
        If n = 4 Then Return BitConverter.ToInt32(b, 0)
        Return BitConverter.ToInt64(b, 0)
      Case &HE7, &HEF ' NVARCHAR, NCHAR
        Dim maximo = l.ReadUInt16()
        l.ReadBytes(5) ' intercalación
        If maximo = &HFFFF Then Return Utf16(LeerPlp(l))
        Dim n = l.ReadUInt16()
        Return Utf16(If(n = &HFFFF, Nothing, l.ReadBytes(n)))
      Case &H63 ' NTEXT
        l.ReadBytes(9) ' largo máximo e intercalación
        Dim n = l.ReadInt32()
        Return Utf16(If(n = -1, Nothing, l.ReadBytes(n)))
    End Select
    Throw New NotSupportedException("tipo de parámetro TDS no admitido: 0x" & tipo.ToString("X2"))
  End Function

  Private Function Utf16(b As Byte()) As Object
    If b Is Nothing Then Return DBNull.Value
    Return Encoding.Unicode.GetString(b)
  End Function

  ' Valor PLP (tipos "max"): largo total y trozos hasta uno de largo 0.
  Private Function LeerPlp(l As BinaryReader) As Byte()
    If l.ReadUInt64() = UInt64.MaxValue Then Return Nothing
    Dim acumulado As New MemoryStream
    Do
      Dim n = l.ReadInt32()
      If n = 0 Then Return acumulado.ToArray()
      acumulado.Write(l.ReadBytes(n), 0, n)
    Loop
  End Function

  ' Ejecuta el texto sentencia por sentencia; en un RPC los DONE van como DONEINPROC.
  Private Function Ejecutar(texto As String, parametros As Dictionary(Of String, Object), enRpc As Boolean) As Byte()
    Dim r As New Respuesta
    Dim sentencias = Partir(If(texto, ""))
    ' All connections share one in-memory database and this lock, so each session sees the others'
    ' changes at once and batches run one at a time, without SQL Server's transaction isolation.
    SyncLock candado
      For i = 0 To sentencias.Count - 1
        Dim mas = If(enRpc OrElse i < sentencias.Count - 1, 1, 0) ' DONE_MORE
        Try
          EjecutarSentencia(sentencias(i), parametros, r, If(enRpc, &HFF, &HFD), mas)
        Catch ex As Exception
          Dim errorSqlite = TryCast(ex, SqliteException)
          ' Error numbers are SQLite result codes or 50000, not the numbers SQL Server would
          ' report.
          r.ErrorSql(If(errorSqlite Is Nothing, 50000, errorSqlite.SqliteErrorCode), ex.Message)
          r.Done(If(enRpc, &HFE, &HFD), 2, 0, 0) ' DONE_ERROR
          Return r.Bytes()
        End Try
      Next
    End SyncLock
    If enRpc Then
      r.B(&H79) : r.I32(0) ' RETURNSTATUS
      r.Done(&HFE, 0, 0, 0)
    ElseIf sentencias.Count = 0 Then
      r.Done(&HFD, 0, 0, 0)
    End If
    Return r.Bytes()
  End Function

  Private Sub EjecutarSentencia(sql As String, parametros As Dictionary(Of String, Object),
                  r As Respuesta, tokenDone As Integer, mas As Integer)
    Dim primera = sql.Split({" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, "("c}, 2)(0).ToUpperInvariant()
    If primera = "SET" Then ' opciones de sesión de SQL Server: se ignoran
      r.Done(tokenDone, mas, 0, 0)
      Return
    End If
    Using cmd = bd.CreateCommand()
      cmd.CommandText = sql
      If parametros IsNot Nothing Then
        For Each p In parametros
          cmd.Parameters.AddWithValue(p.Key, p.Value)
        Next
      End If
      Using lector = cmd.ExecuteReader()
        Dim n = lector.FieldCount
        If n = 0 Then
          Dim afectadas = lector.RecordsAffected
          Dim comando = Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, primera)
          r.Done(tokenDone, If(afectadas >= 0, &H10, 0) Or mas, If(comando < 0, 0, &HC3 + comando), Math.Max(afectadas, 0))
          Return
        End If
        Dim declarados(n - 1) As String
        For c = 0 To n - 1
          Try
            declarados(c) = lector.GetDataTypeName(c).ToUpperInvariant()
          Catch
            declarados(c) = ""
          End Try
        Next
        Dim filas As New List(Of Object())
        While lector.Read()
          Dim f(n - 1) As Object
          lector.GetValues(f)
          filas.Add(f)
        End While
        Dim nombres(n - 1) As String, tipos(n - 1) As Integer
        For c = 0 To n - 1
          nombres(c) = lector.GetName(c)
          ' Column types follow the returned values rather than the table schema that SQL Server
          ' reports, so the same column can come back as integer in one result and as text in
          ' another.
          tipos(c) = TipoColumna(declarados(c), filas, c)
        Next
        r.Columnas(nombres, tipos)
        For Each f In filas
          r.Fila(f, tipos)
        Next
        r.Done(tokenDone, &H10 Or mas, &HC1, filas.Count) ' DONE_COUNT, SELECT
      End Using
    End Using
  End Sub

  ' Tipo TDS de una columna según sus valores; si todos son NULL, según el tipo declarado.
  Private Function TipoColumna(declarado As String, filas As List(Of Object()), c As Integer) As Integer
    Dim enteros = True, numeros = True, hay = False, largo = False, grande = declarado.Contains("BIGINT")
    For Each f In filas
      Dim v = f(c)
      If v Is DBNull.Value Then Continue For
      hay = True
      If TypeOf v Is Long Then
        If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then grande = True
      ElseIf TypeOf v Is Double Then
        enteros = False
      Else
        enteros = False : numeros = False
        If Respuesta.ATexto(v).Length > 4000 Then largo = True
      End If
    Next
    If Not hay Then
      enteros = declarado.Contains("INT")
      numeros = declarado.Contains("REAL") OrElse declarado.Contains("FLOA") OrElse declarado.Contains("DOUB")
    End If
    If enteros Then Return If(grande, Respuesta.Entero8, Respuesta.Entero4)
    If numeros Then Return Respuesta.Real
    Return If(largo, Respuesta.TextoLargo, Respuesta.Texto)
  End Function

  ' Parte el texto por ";" fuera de cadenas, nombres entre comillas o corchetes y comentarios.
  Private Function Partir(texto As String) As List(Of String)
    Dim lista As New List(Of String), actual As New StringBuilder, i = 0
    While i < texto.Length
      Dim c = texto(i), siguiente = If(i + 1 < texto.Length, texto(i + 1), " "c)
      If c = "'"c OrElse c = """"c OrElse c = "["c Then
        Dim j = texto.IndexOf(If(c = "["c, "]"c, c), i + 1)
        If j < 0 Then j = texto.Length - 1
        actual.Append(texto, i, j - i + 1)
        i = j + 1
      ElseIf c = "-"c AndAlso siguiente = "-"c Then
        Dim j = texto.IndexOf(ControlChars.Lf, i)
        i = If(j < 0, texto.Length, j)
        actual.Append(" "c)
      ElseIf c = "/"c AndAlso siguiente = "*"c Then
        Dim j = texto.IndexOf("*/", i + 2, StringComparison.Ordinal)
        i = If(j < 0, texto.Length, j + 2)
        actual.Append(" "c)
      Else
        If c = ";"c Then Agregar(lista, actual) Else actual.Append(c)
        i += 1
      End If
    End While
    Agregar(lista, actual)
    Return lista
  End Function

  Private Sub Agregar(lista As List(Of String), actual As StringBuilder)
    Dim s = actual.ToString().Trim()
    If s <> "" Then lista.Add(s)
    actual.Clear()
  End Sub
End Module
