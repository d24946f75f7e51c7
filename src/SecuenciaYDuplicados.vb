Imports System.IO
Imports System.Globalization

''' <summary>
''' Clase para validación de secuencia de los NIF y duplicidad de los mismos.
''' </summary>
Public Class SecuenciaYDuplicados

    ''' <summary>
    ''' Array que contiene la información por líneas para su procesamiento.
    ''' </summary>
    Private LineFields() As String
    ''' <summary>
    ''' Lista de transacciones que vamos a agregar al sistema para luego proceder a validarlos.
    ''' </summary>
    Private lstTransacciones As New List(Of NifValidate)
    Public strPeriodo As String
    Public strMostCommonPrinter As String

    ''' <summary>
    ''' Funcion que inserta líneas.
    ''' </summary>
    ''' <param name="strDirFile">Directorio del archivo para leer.</param>
    ''' <param name="lstTextosOmitir">Textos que, presentes al inicio de una línea, hacen que esta se omita.</param>
    ''' <returns></returns>
    Public Function InsertarLineas(ByVal strDirFile As String, ByVal lstTextosOmitir As List(Of String)) As String
        Dim IntNumLinea As Integer = 0
        Dim Pos As Integer = 0
        Dim strMensaje As String = String.Empty
        Dim blnOmitir As Boolean = False
        Dim Transaccion As New NifValidate
        For Each StrLineas As String In File.ReadAllLines(strDirFile)
            For Each FilterCarac As String In lstTextosOmitir
                ' InStr is one-based and returns 0 when absent, so only matches starting within
                ' the first 59 characters skip the line.
                Pos = InStr(StrLineas, FilterCarac, CompareMethod.Text)
                If Pos > 0 And Pos < 60 Then
                    blnOmitir = True
                    Exit For
                End If
            Next
            ' Filtered lines still advance the line counter.
            If blnOmitir Then
                IntNumLinea += 1
                blnOmitir = False
                Continue For
            End If
            ' Fields are separated by "||"; type-2 lines hold the NIF in field 4 and the date in
            ' field 5.
            LineFields = Split(StrLineas, "||")
            If LineFields(0) = "2" Then
                ' The first six characters form the printer series.
                If LineFields(4).Length < 6 Then
                    strMensaje = strMensaje & "El nif no tiene la longitud esperada; El NIF está incorrecto [" & LineFields(4) & "]" & Environment.NewLine
                    IntNumLinea += 1
                    Continue For
                End If
                If Not IsNumeric(LineFields(4)) Then
                    strMensaje = strMensaje & "El nif no es un número válido; El NIF está incorrecto [" & LineFields(4) & "]" & Environment.NewLine
                    IntNumLinea += 1
                    Continue For
                End If

                Try
                    ' A new instance per line keeps list entries from sharing one object.
                    Transaccion = New NifValidate
                    Transaccion.NoFila = IntNumLinea
                    Transaccion.NIF = LineFields(4)
                    Transaccion.SerieImpresora = LineFields(4).Substring(0, 6)
                    ' Example: "1234560000000042" gives series "123456" and sequence 42. A NIF of
                    ' exactly six digits, or a remainder beyond the Int32 range, throws here and
                    ' is reported below.
                    Transaccion.Secuencia = Convert.ToInt32(LineFields(4).Substring(6))

                    Try
                        If Not String.IsNullOrWhiteSpace(LineFields(5)) Then
                            Transaccion.Fecha = DateTime.ParseExact(LineFields(5), "yyyyMMdd", CultureInfo.InvariantCulture)
                        End If
                    Catch ex As Exception
                        strMensaje = strMensaje & ex.Message
                    End Try

                Catch ex2 As Exception
                    strMensaje = strMensaje & "Error introduciendo la información en la linea " & (IntNumLinea + 1).ToString & Environment.NewLine
                End Try
                ' Added even when a step above failed, keeping only the fields set before the
                ' failure.
                lstTransacciones.Add(Transaccion)
            End If
            IntNumLinea += 1
            blnOmitir = False

        Next
        Return strMensaje
    End Function

    ''' <summary>
    ''' Metodo para determinar si existe un registro duplicado.
    ''' </summary>
    ''' <returns></returns>
    Public Function DetermineDuplicated() As String

        Dim strMensaje As String = String.Empty
        Dim strSeparator As String = String.Empty

        ' Groups by the full NIF; each repeated NIF is listed with all its file lines (NoFila plus
        ' one), comma separated. An empty string means no duplicates.
        Dim queryDuplicates = (From n In lstTransacciones
                               Group By n.NIF
                               Into DuplicatedObjects = ToList(), Count()).Where(Function(x) x.Count > 1).ToList

        If queryDuplicates.Count <> 0 Then
            For Each item In queryDuplicates
                strMensaje &= "El NIF " & item.NIF & " está duplicado en las líneas "
                strSeparator = String.Empty
                For Each linea As NifValidate In item.DuplicatedObjects
                    strMensaje = strMensaje & strSeparator & (linea.NoFila + 1)
                    strSeparator = ", "
                Next
                strMensaje &= Environment.NewLine
            Next
        End If
        Return strMensaje
    End Function


    ''' <summary>
    ''' Funcion para validar la secuencia de los NIF.
    ''' </summary>
    ''' <returns></returns>
    Public Function Validate_Secuence() As String
        Dim lstStr As List(Of NifValidate)
        Dim Salto As Integer
        Dim lngMenor As Int64
        Dim lngMayor As Int64
        Dim strMessage As String = String.Empty

        Dim lstPrinters = (From n In lstTransacciones Group By n.SerieImpresora Into Printers = ToList()).ToList
        ' Empty only when no type-2 line was loaded.
        If (lstPrinters.Count <= 0) Then
            strMessage = "No se puede realizar comprobaciones por que ninguna transacción posee un NIF válido."
            Return strMessage
        End If

        ' Most common series first; LINQ ordering is stable, so ties keep first-seen order.
        Dim lstGroupPrinters = lstPrinters.OrderByDescending(Function(x) x.Printers.Count).ToList

        ' The most frequent date sets the period. Lines whose date was empty or unparsable group
        ' under DateTime.MinValue.
        Dim lstFechas = (From n In lstTransacciones Group By n.Fecha Into Printers = ToList()).OrderByDescending(Function(x) x.Printers.Count).ToList
        Dim objFecha As DateTime = lstFechas(0).Fecha
        ' The month is padded to two digits, so March yields the year followed by "03".
        strPeriodo = objFecha.Year.ToString & objFecha.Month.ToString.PadLeft(2, "0"c)
        strMostCommonPrinter = lstGroupPrinters(0).Printers(0).SerieImpresora
        For Each item In lstPrinters
            lstStr = item.Printers.OrderBy(Function(x) x.Secuencia).ToList
            lngMenor = lstStr(0).Secuencia
            lngMayor = lstStr(lstStr.Count - 1).Secuencia
            ' With unique, gap-free sequences, max minus min equals count minus one; receipts 10
            ' to 14 give 4 for five entries. A repeated number can hide a missing one, so 10, 11,
            ' 11, 13 is also walked.
            Salto = lngMayor - lngMenor
            If Salto <> item.Printers.Count - 1 Or lstStr.Select(Function(x) x.Secuencia).Distinct().Count() <> item.Printers.Count Then
                strMessage = strMessage & "La impresora con serie " & item.SerieImpresora & " posee incongruencia en la secuencia de NIFs. " & Environment.NewLine
                strMessage &= TestSecuence(lstStr)
            End If
        Next
        Return strMessage
    End Function

    ''' <summary>
    ''' Función para testar la secuencia de los NIF.
    ''' </summary>
    ''' <param name="transactions">Transacciones para testar.</param>
    ''' <returns>Mensaje</returns>
    Private Function TestSecuence(transactions As List(Of NifValidate)) As String
        Dim strMessage As String = String.Empty
        Dim intSecuence As Integer = 0
        Dim strNif As String = String.Empty
        ' The walk expects the smallest value first and then each next integer. On a mismatch it
        ' reports once and resumes from that value plus one, so sorted 10, 11, 11, 12 reports the
        ' second 11 as a jump.
        intSecuence = transactions(0).Secuencia
        For Each item As NifValidate In transactions
            If item.Secuencia <> intSecuence Then
                ' NoFila is zero-based, so one is added for display. A transaction whose date
                ' failed to parse prints 0001-01-01.
                strMessage &= "Salto en la secuencia " & item.Secuencia & "; Línea " & (item.NoFila + 1).ToString & ";  NIF Anterior: " & strNif & ";  NIF Siguiente: " & item.NIF & "; Fecha: " & item.Fecha.ToString("yyyy-MM-dd") & Environment.NewLine
                intSecuence = item.Secuencia + 1
            Else
                intSecuence += 1
            End If
            strNif = item.NIF
        Next
        Return strMessage
    End Function

End Class
