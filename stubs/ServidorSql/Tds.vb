' Sustituto de SQL Server para desarrollo y pruebas: habla lo necesario del
' protocolo TDS 7.x y entrega cada sentencia a SQLite (ver Servidor.vb).
' Este archivo lee y escribe los paquetes y arma los tokens de respuesta.

' Lee mensajes TDS de un flujo y envía respuestas partidas en paquetes.
Public Class CanalTds
  Private ReadOnly flujo As Stream
  Public TamanoPaquete As Integer = 4096
  ' El último mensaje pedía reiniciar la conexión (estado 0x08).
  Public Reinicio As Boolean

  Public Sub New(f As Stream)
    flujo = f
  End Sub

  Private Function LeerExacto(b As Byte(), n As Integer) As Boolean
    Dim pos = 0
    While pos < n
      Dim leidos = flujo.Read(b, pos, n - pos)
      If leidos <= 0 Then Return False
      pos += leidos
    End While
    Return True
  End Function

  ' Devuelve el cuerpo de un mensaje completo (hasta EOM), o Nothing si el cliente cerró.
  Public Function LeerMensaje(ByRef tipo As Byte) As Byte()
    Dim cuerpo As New MemoryStream, cab(7) As Byte, primero = True
    Do
      If Not LeerExacto(cab, 8) Then Return Nothing
      tipo = cab(0)
      If primero Then Reinicio = (cab(1) And 8) <> 0
      primero = False
      Dim largo = cab(2) * 256 + cab(3) - 8
      If largo < 0 Then Return Nothing
      Dim datos(largo - 1) As Byte
      If Not LeerExacto(datos, largo) Then Return Nothing
      cuerpo.Write(datos, 0, largo)
      If (cab(1) And 1) <> 0 Then Return cuerpo.ToArray()
    Loop
  End Function

  ' Envía una respuesta (tipo 4) en paquetes del tamaño negociado; el último lleva EOM.
  Public Sub Enviar(datos As Byte())
    Dim util = TamanoPaquete - 8, pos = 0, numero = 1
    Do
      Dim n = Math.Min(util, datos.Length - pos)
      Dim fin = pos + n >= datos.Length
      Dim p(n + 7) As Byte
      p(0) = 4 : p(1) = If(fin, 1, 0) : p(2) = (n + 8) >> 8 : p(3) = (n + 8) And 255
      p(6) = numero And 255
      Buffer.BlockCopy(datos, pos, p, 8, n)
      flujo.Write(p, 0, p.Length)
      pos += n : numero += 1
    Loop Until pos >= datos.Length
    flujo.Flush()
  End Sub
End Class

' Arma el flujo de tokens de una respuesta (todo en little-endian).
Public Class Respuesta
  Public Const Entero4 = 4, Entero8 = 8, Real = 1, Texto = 2, TextoLargo = 3
  ' Intercalación SQL_Latin1_General_CP1_CI_AS.
  Public Shared ReadOnly Intercalacion As Byte() = {9, 4, &HD0, 0, &H34}

  Private ReadOnly ms As New MemoryStream
  Private ReadOnly w As New BinaryWriter(ms)

  Public Function Bytes() As Byte()
    Return ms.ToArray()
  End Function

  Public Sub B(v As Integer)
    w.Write(CByte(v))
  End Sub
  Public Sub U16(v As Integer)
    w.Write(CUShort(v))
  End Sub
  Public Sub I32(v As Integer)
    w.Write(v)
  End Sub
  Public Sub I64(v As Long)
    w.Write(v)
  End Sub
  Public Sub Crudo(b As Byte())
    w.Write(b)
  End Sub
  Public Sub BVarChar(s As String)
    B(s.Length) : Crudo(Encoding.Unicode.GetBytes(s))
  End Sub

  ' Escribe el token y deja lugar para su largo (USHORT); devuelve dónde empieza el contenido.
  Public Function Abrir(token As Integer) As Long
    B(token) : U16(0)
    Return ms.Position
  End Function
  Public Sub Cerrar(inicio As Long)
    Dim fin = ms.Position
    ms.Position = inicio - 2 : U16(fin - inicio) : ms.Position = fin
  End Sub

  Public Sub CambioEntorno(tipo As Integer, nuevo As String, anterior As String)
    Dim i = Abrir(&HE3)
    B(tipo) : BVarChar(nuevo) : BVarChar(anterior)
    Cerrar(i)
  End Sub

  ' DONE (0xFD), DONEPROC (0xFE) o DONEINPROC (0xFF).
  Public Sub Done(token As Integer, estado As Integer, comando As Integer, cuenta As Long)
    B(token) : U16(estado) : U16(comando) : I64(cuenta)
  End Sub

  Public Sub ErrorSql(numero As Integer, mensaje As String)
    If mensaje.Length > 4000 Then mensaje = mensaje.Substring(0, 4000)
    Dim i = Abrir(&HAA)
    I32(numero) : B(1) : B(16)
    U16(mensaje.Length) : Crudo(Encoding.Unicode.GetBytes(mensaje))
    BVarChar("ServidorSql") : BVarChar("") : I32(1)
    Cerrar(i)
  End Sub

  ' Respuesta completa de error: ERROR y el DONE indicado con DONE_ERROR.
  Public Shared Function Fallo(mensaje As String, tokenDone As Integer) As Byte()
    Dim r As New Respuesta
    r.ErrorSql(50000, mensaje) : r.Done(tokenDone, 2, 0, 0)
    Return r.Bytes()
  End Function

  Public Sub Columnas(nombres As String(), tipos As Integer())
    B(&H81) : U16(nombres.Length)
    For i = 0 To nombres.Length - 1
      I32(0) : U16(1) ' tipo de usuario; banderas: admite NULL
      Select Case tipos(i)
        Case Entero4, Entero8 : B(&H26) : B(tipos(i))
        Case Real : B(&H6D) : B(8)
        Case Else : B(&HE7) : U16(If(tipos(i) = TextoLargo, &HFFFF, 8000)) : Crudo(Intercalacion)
      End Select
      Dim nombre = nombres(i)
      BVarChar(If(nombre.Length > 128, nombre.Substring(0, 128), nombre))
    Next
  End Sub

  Public Sub Fila(valores As Object(), tipos As Integer())
    B(&HD1)
    For i = 0 To valores.Length - 1
      Dim v = valores(i), nulo = v Is DBNull.Value
      If nulo Then
        Select Case tipos(i)
          Case Texto : U16(&HFFFF)
          Case TextoLargo : I64(-1)
          Case Else : B(0)
        End Select
        Continue For
      End If
      Select Case tipos(i)
        Case Entero4 : B(4) : I32(CInt(v))
        Case Entero8 : B(8) : I64(CLng(v))
        Case Real : B(8) : w.Write(CDbl(v))
        Case Texto
          Dim b = Encoding.Unicode.GetBytes(ATexto(v))
          U16(b.Length) : Crudo(b)
        Case Else ' PLP: largo total, un trozo y el terminador
          Dim b = Encoding.Unicode.GetBytes(ATexto(v))
          I64(b.Length)
          If b.Length > 0 Then I32(b.Length) : Crudo(b)
          I32(0)
      End Select
    Next
  End Sub

  Public Shared Function ATexto(v As Object) As String
    Return Convert.ToString(v, CultureInfo.InvariantCulture)
  End Function

  ' Respuesta a PRELOGIN: versión, sin cifrado (ENCRYPT_NOT_SUP), sin MARS.
  Public Shared Function Prelogin() As Byte()
    Return New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
               15, 0, 7, &HD0, 0, 0, 2, 0, 0}
  End Function

  ' Acepta cualquier LOGIN7; devuelve la respuesta y el tamaño de paquete pedido.
  Public Shared Function Login(m As Byte(), ByRef tamano As Integer) As Byte()
    tamano = BitConverter.ToInt32(m, 8)
    If tamano < 512 OrElse tamano > 32767 Then tamano = 4096
    Dim baseDatos = Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70) * 2)
    If baseDatos = "" Then baseDatos = "master"
    Dim r As New Respuesta
    r.CambioEntorno(1, baseDatos, "master")
    Dim i = r.Abrir(&HE3)
    r.B(7) : r.B(5) : r.Crudo(Intercalacion) : r.B(0)
    r.Cerrar(i)
    i = r.Abrir(&HAD)
    ' Se acepta la versión TDS que pide el cliente (en LOGINACK va en orden inverso).
    r.B(1) : r.Crudo({m(7), m(6), m(5), m(4)}) : r.BVarChar("ServidorSql") : r.Crudo({15, 0, 7, &HD0})
    r.Cerrar(i)
    r.CambioEntorno(4, tamano.ToString(), "4096")
    If (m(27) And &H10) <> 0 Then r.B(&HAE) : r.B(&HFF) ' FEATUREEXTACK vacío
    r.Done(&HFD, 0, 0, 0)
    Return r.Bytes()
  End Function
End Class
