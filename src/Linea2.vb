''' <summary>
''' Holds one type 2 record from a text file whose fields are separated by "||". It checks the
''' record and converts its fields into typed values. Callers set Version, LineaNumero and Linea,
''' then call Validar. Validar splits the raw line, rejects a wrong field count or a first field
''' other than "2", checks the retail RNC, NIF and date, counts failures in CantidadErrores and sets
''' Cancelar when the line cannot be used at all. AssingValues then fills every field from an
''' already split array through the helper functions at the end, picking one of two column layouts
''' by Version. The helpers log each problem through Utility.InformacionInsertar and hand back the
''' input, a parsed value or a zero, so one bad field is reported without stopping the rest of the
''' line.
''' </summary>
Public Class Linea2
''' <summary>
''' Converted with CDbl by AssingValues to pick the column layout. Validar clears it when the
''' identifier is not "2", so the next Validar returns early with Cancelar set until Version is
''' assigned again.
''' </summary>
Private strVersion As String = String.Empty
''' <summary>
''' Set from the file line number by both LineaNumero and Validar, so it equals lngLineFile after
''' either.
''' </summary>
Private lngLINEA2ID As Int64 = 0
Private lngLINEA1ID As Int64 = 0
Private strRNCRETAIL As String = String.Empty
Private intSUCURSAL As Integer = 0
Private intCAJA As Integer = 0
Private strNIF As String = String.Empty
Private intNIFIMPRESORA As Integer = 0
''' <summary>
''' Filled only by the NIF setter, together with intNIFIDIMPRESORA, when the value has 16
''' characters. AssingValues writes strNIF directly and leaves both derived values untouched.
''' </summary>
Private intNIFSECUENCIA As Integer = 0
Private strFECHA As String = String.Empty
Private strHORA As String = String.Empty
Private intTDOCTO As Integer = 0
Private strTSUBDCTO As String = String.Empty
Private strRNCCLI As String = String.Empty
Private strNCF As String = String.Empty
''' <summary>
''' Filled only by the NCF setter from a 19-character value, along with intNCFSECUENCIA and
''' intNCFTIPO. A value of any other length leaves all three as they were.
''' </summary>
Private strNCF11POS As String = String.Empty
Private intNCFSECUENCIA As Integer = 0
Private intNCFTIPO As Integer = 0
Private strNCFAFECTADO As String = String.Empty
''' <summary>
''' Set only by the NCFAFECTADO setter. AssingValues writes strNCFAFECTADO directly, so this stays
''' as it was after that call.
''' </summary>
Private strNCFAFECTADOTIPO As String = String.Empty
Private dblMtoVENTAS As Decimal = 0
Private dblITBIS As Decimal = 0
''' <summary>
''' The five rate fields are read only by the Version 10.0 layout of AssingValues. The other layout
''' leaves them at their prior values.
''' </summary>
Private dblITBIST1 As Decimal = 0
Private dblITBIST2 As Decimal = 0
Private dblITBIST3 As Decimal = 0
Private dblITBIST4 As Decimal = 0
Private dblITBIST5 As Decimal = 0
Private dblDESCTO As Decimal = 0
Private dblDONA As Decimal = 0
Private intCNTITEMS As Integer = 0
Private intCNTITEMSNOITBIS As Integer = 0
''' <summary>
''' Payment amounts are Double while the other amounts are Decimal. AssingValues converts the text
''' returned by ValidateNumber into them, and an empty column gives Nothing, which becomes 0.
''' </summary>
Private dblFORMAPAG1 As Double = 0
Private dblFORMAPAG2 As Double = 0
Private dblFORMAPAG3 As Double = 0
Private dblFORMAPAG4 As Double = 0
Private dblFORMAPAG5 As Double = 0
Private dblFORMAPAG6 As Double = 0
Private dblFORMAPAG7 As Double = 0
Private dblFORMAPAG8 As Double = 0
Private dblFORMAPAG9 As Double = 0
Private dblFORMAPAG10 As Double = 0
''' <summary>
''' AssingValues stores -1 for an empty column, so -1 tells a missing value apart from a given 0.
''' </summary>
Private intPLEGAL As Integer = 0
Private intNIFIDIMPRESORA As Integer = 0


'Propiedades para control de registros
Private strPeriodo As String = String.Empty
Private strLinea As String = String.Empty
''' <summary>
''' Result of splitting strLinea in Validar. Index 0 is the line identifier, and indexes 1, 4 and 5
''' are the fields Validar checks.
''' </summary>
Private aPipes() As String
''' <summary>
''' Counts only the problems found by Validar. The AssingValues helpers log messages but never add
''' to it.
''' </summary>
Private lngErrores As Long
''' <summary>
''' File line number quoted in messages, set through LineaNumero.
''' </summary>
Private lngLineFile As Long
Private intElemento As Integer
Private intElementocntItemGrav As Integer
Private intElementocntItemExcentos As Integer
''' <summary>
''' True when Validar found the whole line unusable. It is cleared at the start of each Validar
''' call.
''' </summary>
Private blnCancelar As Boolean = False
Private intItemsVendidos As Integer
Private intItemsExcentos As Integer
Public ReadOnly Property Cancelar() As Boolean
 Get
  Return blnCancelar
 End Get
End Property
''' <summary>
''' Taken once per instance from the first six characters of the first date stored through FECHA.
''' Later dates do not change it.
''' </summary>
Public ReadOnly Property Periodo() As String
 Get
  Periodo = strPeriodo
 End Get
End Property
''' <summary>
''' Raw text that Validar splits. If it is empty, Validar returns True with Cancelar set and counts
''' no error.
''' </summary>
Public WriteOnly Property Linea() As String
 Set(ByVal value As String)
  strLinea = value
 End Set
End Property
''' <summary>
''' Must hold numeric text before AssingValues runs, since that method converts it with CDbl and
''' compares it with 10.0.
''' </summary>
Public WriteOnly Property Version() As String
 Set(ByVal value As String)
  strVersion = value
 End Set
End Property
''' <summary>
''' Sets the message line number and LINEA2ID in one step. Set it before Validar so every logged
''' message carries the right number.
''' </summary>
Public WriteOnly Property LineaNumero() As Long
 Set(ByVal value As Long)
  lngLineFile = value
  LINEA2ID = value
 End Set
End Property
''' <summary>
''' Validar adds one per failed check. The setter lets the caller start the count at zero or carry
''' it across lines.
''' </summary>
Public Property CantidadErrores() As Long
 Get
  Return lngErrores
 End Get
 Set(ByVal value As Long)
  lngErrores = value
 End Set
End Property

Public Property LINEA2ID() As Int64
 Get
  LINEA2ID = lngLINEA2ID
 End Get
 Set(ByVal value As Int64)
  lngLINEA2ID = value
 End Set
End Property
Public Property LINEA1ID() As Int64
 Get
  LINEA1ID = lngLINEA1ID
 End Get
 Set(ByVal value As Int64)
  lngLINEA1ID = value
 End Set
End Property
Public Property RNCRETAIL() As String
 Get
  RNCRETAIL = strRNCRETAIL
 End Get
 Set(ByVal value As String)
  strRNCRETAIL = value
 End Set
End Property
Public Property SUCURSAL() As Integer
 Get
  SUCURSAL = intSUCURSAL
 End Get
 Set(ByVal value As Integer)
  intSUCURSAL = value
 End Set
End Property
Public Property CAJA() As Integer
 Get
  CAJA = intCAJA
 End Get
 Set(ByVal value As Integer)
  intCAJA = value
 End Set
End Property
Public Property NIF() As String
 Get
  NIF = strNIF
 End Get
 Set(ByVal value As String)
  strNIF = value
  ' A 16-character value is split in two through Val: characters 0-5 go to NIFIDIMPRESORA and
  ' characters 6-15 to NIFSECUENCIA. For example, "0001230000004567" gives 123 and 4567. Any other
  ' length keeps the previous derived values.
  If strNIF.Length = 16 Then
   intNIFIDIMPRESORA = Val(value.Substring(0, 6))
   intNIFSECUENCIA = Val(value.Substring(6, 10))
  End If
 End Set
End Property

Public ReadOnly Property NIFIDIMPRESORA() As Integer
 Get
  Return intNIFIDIMPRESORA
 End Get
End Property

Public ReadOnly Property NIFSECUENCIA() As Integer
 Get
  Return intNIFSECUENCIA
 End Get
End Property

Public Property FECHA() As String
 Get
  FECHA = strFECHA
 End Get
 Set(ByVal value As String)
  strFECHA = value
  ' Periodo is set only while it is still empty, so only the first date counts. Trim followed by
  ' Substring(0, 6) throws for a value with fewer than six characters after trimming. Validar
  ' reaches this setter only after Utility.Fecha_Valida reports no error, while AssingValues
  ' writes strFECHA directly and so never sets Periodo.
  If String.IsNullOrEmpty(strPeriodo) Then strPeriodo = value.Trim.Substring(0, 6)
 End Set
End Property
Public Property HORA() As String
 Get
  HORA = strHORA
 End Get
 Set(ByVal value As String)
  strHORA = value
 End Set
End Property
Public Property TDOCTO() As Integer
 Get
  TDOCTO = intTDOCTO
 End Get
 Set(ByVal value As Integer)
  intTDOCTO = value
 End Set
End Property
Public Property TSUBDCTO() As String
 Get
  TSUBDCTO = strTSUBDCTO
 End Get
 Set(ByVal value As String)
  strTSUBDCTO = value
 End Set
End Property
Public Property RNCCLI() As String
 Get
  RNCCLI = strRNCCLI
 End Get
 Set(ByVal value As String)
  strRNCCLI = value
 End Set
End Property
Public Property NCF() As String
 Get
  NCF = strNCF
 End Get
 Set(ByVal value As String)
  strNCF = value

  ' A Nothing value is kept as empty text, so reads of NCF do not return Nothing. AssingValues
  ' passes Nothing for an empty column.
  If strNCF Is Nothing Then
   strNCF = String.Empty
  ElseIf strNCF.Length = 19 Then
   ' For a 19-character value, characters 0-10 become NCF11POS and characters 11-18 become
   ' NCFSECUENCIA. For example, a value whose characters 11-18 are "00000125" gives a sequence of
   ' 125.
   strNCF11POS = value.Substring(0, 11)
   intNCFSECUENCIA = Val(value.Substring(11, 8))
   ' Characters 9-10 become NCFTIPO only when numeric; "02" gives 2. A non-numeric pair leaves
   ' NCFTIPO at its previous value instead of throwing.
   If IsNumeric(value.Substring(9, 2)) Then
    intNCFTIPO = Convert.ToInt32(value.Substring(9, 2))
   End If
  End If
 End Set
End Property
Public ReadOnly Property NCF11POS() As String
 Get
  Return strNCF11POS
 End Get
End Property
Public ReadOnly Property NCFSECUENCIA() As Integer
 Get
  Return intNCFSECUENCIA
 End Get
End Property
Public ReadOnly Property NCFTIPO() As Integer
 Get
  Return intNCFTIPO
 End Get
End Property
Public Property NCFAFECTADO() As String
 Get
  NCFAFECTADO = strNCFAFECTADO
 End Get
 Set(ByVal value As String)
  strNCFAFECTADO = value
  ' For a 19-character value, the characters at positions 9-10 are kept as text in
  ' NCFAFECTADOTIPO, with no numeric check.
  If strNCFAFECTADO.Length = 19 Then strNCFAFECTADOTIPO = value.Substring(9, 2)
 End Set
End Property
Public ReadOnly Property NCFAFECTADOTIPO() As String
 Get
  NCFAFECTADOTIPO = strNCFAFECTADOTIPO
 End Get
End Property
Public Property MtoVENTAS() As Decimal
 Get
  MtoVENTAS = dblMtoVENTAS
 End Get
 Set(ByVal value As Decimal)
  dblMtoVENTAS = value
 End Set
End Property
Public Property ITBIS() As Decimal
 Get
  ITBIS = dblITBIS
 End Get
 Set(ByVal value As Decimal)
  dblITBIS = value
 End Set
End Property
Public Property ITBIST1() As Decimal
 Get
  ITBIST1 = dblITBIST1
 End Get
 Set(ByVal value As Decimal)
  dblITBIST1 = value
 End Set
End Property
Public Property ITBIST2() As Decimal
 Get
  ITBIST2 = dblITBIST2
 End Get
 Set(ByVal value As Decimal)
  dblITBIST2 = value
 End Set
End Property
Public Property ITBIST3() As Decimal
 Get
  ITBIST3 = dblITBIST3
 End Get
 Set(ByVal value As Decimal)
  dblITBIST3 = value
 End Set
End Property
Public Property ITBIST4() As Decimal
 Get
  ITBIST4 = dblITBIST4
 End Get
 Set(ByVal value As Decimal)
  dblITBIST4 = value
 End Set
End Property
Public Property ITBIST5() As Decimal
 Get
  ITBIST5 = dblITBIST5
 End Get
 Set(ByVal value As Decimal)
  dblITBIST5 = value
 End Set
End Property
Public Property DESCTO() As Decimal
 Get
  DESCTO = dblDESCTO
 End Get
 Set(ByVal value As Decimal)
  dblDESCTO = value
 End Set
End Property
Public Property DONA() As Decimal
 Get
  DONA = dblDONA
 End Get
 Set(ByVal value As Decimal)
  dblDONA = value
 End Set
End Property
Public Property CNTITEMS() As Integer
 Get
  CNTITEMS = intCNTITEMS
 End Get
 Set(ByVal value As Integer)
  intCNTITEMS = value
 End Set
End Property
Public Property CNTITEMSNOITBIS() As Integer
 Get
  CNTITEMSNOITBIS = intCNTITEMSNOITBIS
 End Get
 Set(ByVal value As Integer)
  intCNTITEMSNOITBIS = value
 End Set
End Property
Public Property FORMAPAG1() As Double
 Get
  FORMAPAG1 = dblFORMAPAG1
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG1 = value
 End Set
End Property
Public Property FORMAPAG2() As Double
 Get
  FORMAPAG2 = dblFORMAPAG2
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG2 = value
 End Set
End Property
Public Property FORMAPAG3() As Double
 Get
  FORMAPAG3 = dblFORMAPAG3
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG3 = value
 End Set
End Property
Public Property FORMAPAG4() As Double
 Get
  FORMAPAG4 = dblFORMAPAG4
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG4 = value
 End Set
End Property
Public Property FORMAPAG5() As Double
 Get
  FORMAPAG5 = dblFORMAPAG5
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG5 = value
 End Set
End Property
Public Property FORMAPAG6() As Double
 Get
  FORMAPAG6 = dblFORMAPAG6
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG6 = value
 End Set
End Property
Public Property FORMAPAG7() As Double
 Get
  FORMAPAG7 = dblFORMAPAG7
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG7 = value
 End Set
End Property
Public Property FORMAPAG8() As Double
 Get
  FORMAPAG8 = dblFORMAPAG8
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG8 = value
 End Set
End Property
Public Property FORMAPAG9() As Double
 Get
  FORMAPAG9 = dblFORMAPAG9
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG9 = value
 End Set
End Property
Public Property FORMAPAG10() As Double
 Get
  FORMAPAG10 = dblFORMAPAG10
 End Get
 Set(ByVal value As Double)
  dblFORMAPAG10 = value
 End Set
End Property
Public Property PLEGAL() As Integer
 Get
  PLEGAL = intPLEGAL
 End Get
 Set(ByVal value As Integer)
  intPLEGAL = value
 End Set
End Property

''' <summary>
''' Returns True when every check passed, and also when Linea or Version is empty; in that case
''' Cancelar is True and no error is counted. It returns False after any failed check. A wrong field
''' count or identifier returns at once with Cancelar set. Failures in single fields keep checking,
''' so one call can log and count several problems.
''' </summary>
Public Function Validar() As Boolean
 Dim blnError As Boolean = True
'Reset (por si Válida)
 blnCancelar = False

 Try

  If String.IsNullOrEmpty(strLinea) Then
   blnCancelar = True
   Return blnError
  End If
  If String.IsNullOrEmpty(strVersion) Then
   blnCancelar = True
   Return blnError
  End If

  ' Split with a multi-character separator splits only on the whole "||", so a single "|" stays
  ' inside its field.
  aPipes = Split(strLinea, "||")
 ' Valida Pipe de datos mínimos (Favor no hacer ELSE como otras)
  If Not (aPipes.Length = 35 Or
   aPipes.Length = 34 Or
   aPipes.Length = 30 Or
   aPipes.Length = 29) Then
   ' The accepted counts match the two AssingValues layouts. Version 10.0 reads indexes up to 33
   ' and needs at least 34 pieces, and the other layout reads up to 28 and needs at least 29. One
   ' extra piece, such as one left by a trailing "||", is also accepted.
   blnCancelar = True
   blnError = False
   lngErrores += 1
   Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - La Estructura del Identificador del Tipo de Línea 2 es inválido.")
   Return blnError
  End If

  ' Compared after trimming, so " 2" is accepted. This runs only once the field count has passed.
  If aPipes(0).Trim <> "2" Then
   blnCancelar = True
   blnError = False
   strVersion = String.Empty
   lngErrores += 1
   Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Identificador del Tipo de Línea 2 es inválido.")
   Return blnError
  End If

  ' Reassigned here so LINEA2ID matches the message line number even if LINEA2ID was changed after
  ' LineaNumero.
  Me.LINEA2ID = lngLineFile

 'Valida campos Requeridos
 'g_RNCRETAIL
  If String.IsNullOrEmpty(aPipes(1).Trim) Then
   blnError = False
   lngErrores += 1
   Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo RNC Retail es requerido.")
  ElseIf Not Utility.RncValido(aPipes(1).Trim) Then
   blnError = False
   lngErrores += 1
   Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(1)) & "] del Campo RNC Retail es inválido.")
  End If
  ' The trimmed RNC is stored even when it failed, so later code sees the same value the message
  ' reported.
  Me.RNCRETAIL = aPipes(1).Trim
 'g_NIF
  If String.IsNullOrEmpty(aPipes(4).Trim) Then
   blnError = False
   lngErrores += 1
   Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo NIF es requerido.")
  Else
   ' Utility.NIF_Valido returns an error text, with empty meaning valid, and that text is appended
   ' to the logged message. Validar does not store the NIF.
   Dim NifError As String = Utility.NIF_Valido(aPipes(4).Trim)
   If Not String.IsNullOrEmpty(NifError) Then
    blnError = False
    lngErrores += 1
    Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(4)) & "] del Campo NIF es inválido. " & NifError)
   End If
  End If
 ''Fecha
  If String.IsNullOrEmpty(aPipes(5).Trim) Then
   blnError = False
   lngErrores += 1
   Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo Fecha es requerido.")
  Else
   ' Utility.Fecha_Valida returns either a complete message, logged as it is, or empty when the
   ' date is valid. Only a valid date reaches FECHA and, through it, Periodo.
   Dim FechaError As String = Utility.Fecha_Valida(aPipes(5).Trim, lngLineFile)
   If String.IsNullOrEmpty(FechaError) Then
    Me.FECHA = aPipes(5).Trim
   Else
    blnError = False
    lngErrores += 1
    Utility.InformacionInsertar(FechaError)
   End If
  End If

  Return blnError

 Catch ex As Exception

 End Try

 ' Any exception inside the checks is swallowed. The result is whatever blnError held at that
 ' point, which is True if no check had failed yet.
 Return blnError
End Function

''' <summary>
''' Fills every field from an already split array without checking its length. The Version 10.0
''' layout reads indexes 1-33 and the other layout 1-28, so a shorter array throws
''' IndexOutOfRangeException. Problems in single fields are only logged: failing fields usually end
''' as 0, Nothing or the raw text, and CantidadErrores does not change.
''' </summary>
Public Sub AssingValues(ByVal ValuesList As String())
 ' Colons are removed in the caller's own array before ValidateHours runs, because that method
 ' wants six characters; "12:30:45" becomes "123045".
 ValuesList(6) = ValuesList(6).Replace(":", "") 'Remuevo el símbolo 

 ' Version 10.0 has five ITBIS rate columns at 14-18, so every later column sits five places
 ' further on than in the other layout: discount is at 19 instead of 14, and legal tip at 33
 ' instead of 28. Only the Version 10.0 branch asks ErrorDBL to reject a discount or donation at
 ' or below zero. A non-numeric Version makes CDbl throw.
 If CDbl(strVersion) = 10.0 Then


  'strRNCRETAIL, 
  strRNCRETAIL = If(String.IsNullOrEmpty(ValuesList(1)), ErrorWriterReturnNothing("El RNC Retailer no puede estar vacío. Línea: " & Format(lngLineFile, "##,##0")), ValidateNumber(ValuesList(1), "RNC Retailer", Format(lngLineFile, "##,##0"), True))

  'intSUCURSAL, 
  intSUCURSAL = If(String.IsNullOrEmpty(ValuesList(2)), 0,
   If(IsNumeric(ValuesList(2)), Convert.ToInt64(ValuesList(2)), 0))

  'intCAJA, 
  intCAJA = If(String.IsNullOrEmpty(ValuesList(3)), 0,
   If(IsNumeric(ValuesList(3)), Convert.ToInt64(ValuesList(3)), 0))

  'strNIF, 
  strNIF = ValidateNumber(ValuesList(4), "NIF", Format(lngLineFile, "##,##0"), True)

  'strFECHA, 
  strFECHA = If(String.IsNullOrEmpty(ValuesList(5)), ErrorWriterReturnNothing("La fecha no puede estar vacía. Línea: " & Format(lngLineFile, "##,##0")), ValuesList(5))

  'strHORA, 
  strHORA = If(String.IsNullOrEmpty(ValuesList(6)), ErrorWriterReturnNothing("La hora no puede estar vacía. Línea: " & Format(lngLineFile, "##,##0")), ValidateHours(ValuesList(6), Format(lngLineFile, "##,##0")))

  'intTDOCTO, 
  intTDOCTO = If(String.IsNullOrEmpty(ValuesList(7).Trim()), ErrorWriterReturnNothing("El tipo de documento no puede estar vacío. Línea: " & Format(lngLineFile, "##,##0")), ErrorN32(ValuesList(7), "El campo TIPO DE DOCUMENTO no es un número válido. Valor: " & ValuesList(7) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0"), True))

  'strTSUBDCTO, 
  strTSUBDCTO = If(String.IsNullOrEmpty(ValuesList(8).Trim()), Nothing, ValidateRange(ErrorN32(ValuesList(8), "El campo SUB-TIPO DE DOCUMENTO no es un número válido. Valor: " & ValuesList(8) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), 1, 4, "Sub Tipo Documento", Format(lngLineFile, "##,##0")))

  'strRNCCLI, 
  strRNCCLI = If(String.IsNullOrEmpty(ValuesList(9).Trim()), "", (If(ValidateRNC2(ValuesList(9).Trim(), Format(lngLineFile, "##,##0")), ValuesList(9).Trim(), ErrorWriterReturnNothing("El RNC del Cliente no es válido en la línea " & Format(lngLineFile, "##,##0")))))

  'strNCF, 
  Me.NCF = (If(String.IsNullOrEmpty(ValuesList(10)), Nothing, ValuesList(10)))

  'strNCFAFECTADO, NO TOMAR
  strNCFAFECTADO = If(String.IsNullOrEmpty(ValuesList(11)), Nothing, ValuesList(11))

  'dblMtoVENTAS, 
  If strTSUBDCTO = "2" Then


   ' Subtype "2" allows an empty sales amount, stored as 0. strTSUBDCTO holds the integer text
   ' produced by ErrorN32, so an input of "02" becomes "2" and takes this branch.
   If (String.IsNullOrEmpty(ValuesList(12).Trim())) Then
    dblMtoVENTAS = 0
   Else
    ' A non-empty amount must parse and be above zero. Text such as "abc" makes ErrorDBL log and
    ' return 0, then ValidateNumber logs a second message that the amount is not above zero, and 0
    ' is stored.
    dblMtoVENTAS = ValidateNumber(ErrorDBL(ValuesList(12), "El campo MONTO DE VENTAS no es un número válido. Valor: " & ValuesList(12) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "MONTO DE VENTAS", Format(lngLineFile, "##,##0"), True)

   End If

  Else

   ' For any other subtype, an empty amount is logged as missing, and the Nothing from
   ' ErrorWriterReturnNothing is stored as 0.
   dblMtoVENTAS = If(String.IsNullOrEmpty(ValuesList(12).Trim()), ErrorWriterReturnNothing("El Monto de ventas no puede estar vacío. Línea: " & Format(lngLineFile, "##,##0")), ValidateNumber(ErrorDBL(ValuesList(12), "El campo MONTO DE VENTAS no es un número válido. Valor: " & ValuesList(12) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "MONTO DE VENTAS", Format(lngLineFile, "##,##0"), True))

  End If


  'dblITBIS, Not Null
  dblITBIS = If(String.IsNullOrEmpty(ValuesList(13).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(13), "El campo ITBIS no es un número válido. Valor: " & ValuesList(13) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "ITBIS", Format(lngLineFile, "##,##0")))


  'dblITBIST1, No Obligatorio
  dblITBIST1 = If(String.IsNullOrEmpty(ValuesList(14).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(14), "El campo TASA ITBIS 1 no es un número válido. Valor: " & ValuesList(14) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "TASA ITBIS 1", Format(lngLineFile, "##,##0"), True))

  'dblITBIST2, No Obligatorio
  dblITBIST2 = If(String.IsNullOrEmpty(ValuesList(15).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(15), "El campo TASA ITBIS 2 no es un número válido. Valor: " & ValuesList(15) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "TASA ITBIS 2", Format(lngLineFile, "##,##0"), True))

  'dblITBIST3, No Obligatorio
  dblITBIST3 = If(String.IsNullOrEmpty(ValuesList(16).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(16), "El campo TASA ITBIS 3 no es un número válido. Valor: " & ValuesList(16) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "TASA ITBIS 3", Format(lngLineFile, "##,##0"), True))

  'dblITBIST4, No Obligatorio
  dblITBIST4 = If(String.IsNullOrEmpty(ValuesList(17).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(17), "El campo TASA ITBIS 4 no es un número válido. Valor: " & ValuesList(17) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "TASA ITBIS 4", Format(lngLineFile, "##,##0"), True))

  'dblITBIST5, No Obligatorio
  dblITBIST5 = If(String.IsNullOrEmpty(ValuesList(18).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(18), "El campo TASA ITBIS 5 no es un número válido. Valor: " & ValuesList(18) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "TASA ITBIS 5", Format(lngLineFile, "##,##0"), True))

  'dblDESCTO, 
  dblDESCTO = If(String.IsNullOrEmpty(ValuesList(19).Trim()), Decimal.Zero, ErrorDBL(ValuesList(19), "El campo DESCUENTO no es un número válido. Valor: " & ValuesList(19) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0"), True))

  'dblDONA
  dblDONA = If(String.IsNullOrEmpty(ValuesList(20).Trim()), Decimal.Zero, ErrorDBL(ValuesList(20), "El campo DONACIONES no es un número válido. Valor: " & ValuesList(20) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0"), True))

  'intCNTITEMS,  
  intCNTITEMS = If(String.IsNullOrEmpty(ValuesList(21).Trim()), 0, Convert.ToInt32(NoDecimals(ValidateNumber(ErrorDBL(ValuesList(21).Trim(), "El campo CANTIDAD DE ITEMS no es un número válido. Valor: " & ValuesList(21) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "Cantidad Items", Format(lngLineFile, "##,##0"), True).ToString)))

  'intCNTITEMSNOITBIS, 
  intCNTITEMSNOITBIS = If(String.IsNullOrEmpty(ValuesList(22).Trim()), 0, ErrorN32(NoDecimals(ValuesList(22).Trim), String.Format("El campo Cantidad de Items Sin Itebis no es un número válido en la línea {0}", Format(lngLineFile, "##,##0")), False))

  'strFORMAPAG1, 
  dblFORMAPAG1 = If(String.IsNullOrEmpty(ValuesList(23).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(23), "El campo FORMA PAGO 1 no es un número válido. Valor: " & ValuesList(23) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 1", Format(lngLineFile, "##,##0")))

  'strFORMAPAG2, 
  dblFORMAPAG2 = If(String.IsNullOrEmpty(ValuesList(24).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(24), "El campo FORMA PAGO 2 no es un número válido. Valor: " & ValuesList(24) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 2", Format(lngLineFile, "##,##0")))

  'strFORMAPAG3, 
  dblFORMAPAG3 = If(String.IsNullOrEmpty(ValuesList(25).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(25), "El campo FORMA PAG0 3 no es un número válido. Valor: " & ValuesList(25) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAG0 3", Format(lngLineFile, "##,##0")))

  'strFORMAPAG4, 
  dblFORMAPAG4 = If(String.IsNullOrEmpty(ValuesList(26).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(26), "El campo FORMA PAGO 4 no es un número válido. Valor: " & ValuesList(26) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 4", Format(lngLineFile, "##,##0")))

  'strFORMAPAG5, 
  dblFORMAPAG5 = If(String.IsNullOrEmpty(ValuesList(27).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(27), "El campo FORMA PAGO 5 no es un número válido. Valor: " & ValuesList(27) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 5", Format(lngLineFile, "##,##0")))

  'strFORMAPAG6, 
  dblFORMAPAG6 = If(String.IsNullOrEmpty(ValuesList(28).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(28), "El campo FORMA PAGO 6 no es un número válido. Valor: " & ValuesList(28) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 6", Format(lngLineFile, "##,##0")))

  'strFORMAPAG7, 
  dblFORMAPAG7 = If(String.IsNullOrEmpty(ValuesList(29).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(29), "El campo FORMA PAGO 7 no es un número válido. Valor: " & ValuesList(29) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 7", Format(lngLineFile, "##,##0")))

  'strFORMAPAG8, 
  dblFORMAPAG8 = If(String.IsNullOrEmpty(ValuesList(30).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(30), "El campo FORMA PAGO 8 no es un número válido. Valor: " & ValuesList(30) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 8", Format(lngLineFile, "##,##0")))

  'strFORMAPAG9, 
  dblFORMAPAG9 = If(String.IsNullOrEmpty(ValuesList(31).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(31), "El campo FORMA PAGO 9 no es un número válido. Valor: " & ValuesList(31) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 9", Format(lngLineFile, "##,##0")))

  'strFORMAPAG10, 
  dblFORMAPAG10 = If(String.IsNullOrEmpty(ValuesList(32).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(32), "El campo FORMA PAGO 10 no es un número válido. Valor: " & ValuesList(32) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 10", Format(lngLineFile, "##,##0")))

  'intPLEGAL
  intPLEGAL = If(String.IsNullOrEmpty(ValuesList(33).Trim()), -1, ValidateRange(ErrorN32(ValuesList(33), "El campo PROPINA LEGAL no es un número válido. Valor: " & ValuesList(33) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), 0, 2, "Propina Legal", Format(lngLineFile, "##,##0")))


 Else

  'strRNCRETAIL, 
  strRNCRETAIL = If(String.IsNullOrEmpty(ValuesList(1)), ErrorWriterReturnNothing("El RNC Retailer no puede estar vacío. Línea: " & Format(lngLineFile, "##,##0")), ValidateNumber(ValuesList(1), "RNC Retailer", Format(lngLineFile, "##,##0"), True))

  'intSUCURSAL, 
  intSUCURSAL = If(String.IsNullOrEmpty(ValuesList(2)), 0,
   If(IsNumeric(ValuesList(2)), Convert.ToInt64(ValuesList(2)), 0))

  'intCAJA, 
  intCAJA = If(String.IsNullOrEmpty(ValuesList(3)), 0,
   If(IsNumeric(ValuesList(3)), Convert.ToInt64(ValuesList(3)), 0))

  'strNIF, 
  strNIF = ValidateNumber(ValuesList(4), "NIF", Format(lngLineFile, "##,##0"), True)

  'strFECHA, 
  strFECHA = If(String.IsNullOrEmpty(ValuesList(5)), ErrorWriterReturnNothing("La fecha no puede estar vacía. Línea: " & Format(lngLineFile, "##,##0")), ValuesList(5))

  'strHORA, 
  strHORA = If(String.IsNullOrEmpty(ValuesList(6)), ErrorWriterReturnNothing("La hora no puede estar vacía. Línea: " & Format(lngLineFile, "##,##0")), ValidateHours(ValuesList(6), Format(lngLineFile, "##,##0")))

  'intTDOCTO, 
  intTDOCTO = If(String.IsNullOrEmpty(ValuesList(7).Trim()), ErrorWriterReturnNothing("El tipo de documento no puede estar vacío. Línea: " & Format(lngLineFile, "##,##0")), ErrorN32(ValuesList(7), "El campo TIPO DE DOCUMENTO no es un número válido. Valor: " & ValuesList(7) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0"), True))

  'strTSUBDCTO, 
  strTSUBDCTO = If(String.IsNullOrEmpty(ValuesList(8).Trim()), Nothing, ValidateRange(ErrorN32(ValuesList(8), "El campo SUB-TIPO DE DOCUMENTO no es un número válido. Valor: " & ValuesList(8) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), 1, 4, "Sub Tipo Documento", Format(lngLineFile, "##,##0")))

  'strRNCCLI, 
  strRNCCLI = If(String.IsNullOrEmpty(ValuesList(9).Trim()), "", (If(ValidateRNC2(ValuesList(9).Trim(), Format(lngLineFile, "##,##0")), ValuesList(9).Trim(), ErrorWriterReturnNothing("El RNC del Cliente no es válido en la línea " & Format(lngLineFile, "##,##0")))))

  'strNCF, 
  Me.NCF = (If(String.IsNullOrEmpty(ValuesList(10)), Nothing, ValuesList(10)))

  'strNCFAFECTADO, NO TOMAR
  strNCFAFECTADO = If(String.IsNullOrEmpty(ValuesList(11)), Nothing, ValuesList(11))

  'dblMtoVENTAS, 
  If strTSUBDCTO = "2" Then


   ' Same rules as the Version 10.0 branch; the sales amount is column 12 in both layouts.
   If (String.IsNullOrEmpty(ValuesList(12).Trim())) Then
    dblMtoVENTAS = 0
   Else
    dblMtoVENTAS = ValidateNumber(ErrorDBL(ValuesList(12), "El campo MONTO DE VENTAS no es un número válido. Valor: " & ValuesList(12) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "MONTO DE VENTAS", Format(lngLineFile, "##,##0"), True)

   End If

  Else

   dblMtoVENTAS = If(String.IsNullOrEmpty(ValuesList(12).Trim()), ErrorWriterReturnNothing("El Monto de ventas no puede estar vacío. Línea: " & Format(lngLineFile, "##,##0")), ValidateNumber(ErrorDBL(ValuesList(12), "El campo MONTO DE VENTAS no es un número válido. Valor: " & ValuesList(12) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "MONTO DE VENTAS", Format(lngLineFile, "##,##0"), True))

  End If


  'dblITBIS, Not Null
  dblITBIS = If(String.IsNullOrEmpty(ValuesList(13).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(13), "El campo ITBIS no es un número válido. Valor: " & ValuesList(13) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "ITBIS", Format(lngLineFile, "##,##0")))

  'dblDESCTO, 
  dblDESCTO = If(String.IsNullOrEmpty(ValuesList(14).Trim()), Decimal.Zero, ErrorDBL(ValuesList(14), "El campo DESCUENTO no es un número válido. Valor: " & ValuesList(14) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0"), False))

  'dblDONA
  dblDONA = If(String.IsNullOrEmpty(ValuesList(15).Trim()), Decimal.Zero, ErrorDBL(ValuesList(15), "El campo DONACIONES no es un número válido. Valor: " & ValuesList(15) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0"), False))

  'intCNTITEMS,  
  intCNTITEMS = If(String.IsNullOrEmpty(ValuesList(16).Trim()), 0, Convert.ToInt32(NoDecimals(ValidateNumber(ErrorDBL(ValuesList(16).Trim(), "El campo CANTIDAD DE ITEMS no es un número válido. Valor: " & ValuesList(16) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "Cantidad Items", Format(lngLineFile, "##,##0"), True).ToString)))

  'intCNTITEMSNOITBIS, 
  intCNTITEMSNOITBIS = If(String.IsNullOrEmpty(ValuesList(17).Trim()), 0, ErrorN32(NoDecimals(ValuesList(17).Trim), String.Format("El campo Cantidad de Items Sin Itebis no es un número válido en la línea {0}", Format(lngLineFile, "##,##0")), False))

  'strFORMAPAG1, 
  dblFORMAPAG1 = If(String.IsNullOrEmpty(ValuesList(18).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(18), "El campo FORMA PAGO 1 no es un número válido. Valor: " & ValuesList(18) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 1", Format(lngLineFile, "##,##0")))

  'strFORMAPAG2, 
  dblFORMAPAG2 = If(String.IsNullOrEmpty(ValuesList(19).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(19), "El campo FORMA PAGO 2 no es un número válido. Valor: " & ValuesList(19) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 2", Format(lngLineFile, "##,##0")))

  'strFORMAPAG3, 
  dblFORMAPAG3 = If(String.IsNullOrEmpty(ValuesList(20).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(20), "El campo FORMA PAG0 3 no es un número válido. Valor: " & ValuesList(20) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAG0 3", Format(lngLineFile, "##,##0")))

  'strFORMAPAG4, 
  dblFORMAPAG4 = If(String.IsNullOrEmpty(ValuesList(21).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(21), "El campo FORMA PAGO 4 no es un número válido. Valor: " & ValuesList(21) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 4", Format(lngLineFile, "##,##0")))

  'strFORMAPAG5, 
  dblFORMAPAG5 = If(String.IsNullOrEmpty(ValuesList(22).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(22), "El campo FORMA PAGO 5 no es un número válido. Valor: " & ValuesList(22) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 5", Format(lngLineFile, "##,##0")))

  'strFORMAPAG6, 
  dblFORMAPAG6 = If(String.IsNullOrEmpty(ValuesList(23).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(23), "El campo FORMA PAGO 6 no es un número válido. Valor: " & ValuesList(23) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 6", Format(lngLineFile, "##,##0")))

  'strFORMAPAG7, 
  dblFORMAPAG7 = If(String.IsNullOrEmpty(ValuesList(24).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(24), "El campo FORMA PAGO 7 no es un número válido. Valor: " & ValuesList(24) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 7", Format(lngLineFile, "##,##0")))

  'strFORMAPAG8, 
  dblFORMAPAG8 = If(String.IsNullOrEmpty(ValuesList(25).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(25), "El campo FORMA PAGO 8 no es un número válido. Valor: " & ValuesList(25) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 8", Format(lngLineFile, "##,##0")))

  'strFORMAPAG9, 
  dblFORMAPAG9 = If(String.IsNullOrEmpty(ValuesList(26).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(26), "El campo FORMA PAGO 9 no es un número válido. Valor: " & ValuesList(26) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 9", Format(lngLineFile, "##,##0")))

  'strFORMAPAG10, 
  dblFORMAPAG10 = If(String.IsNullOrEmpty(ValuesList(27).Trim()), Nothing, ValidateNumber(ErrorDBL(ValuesList(27), "El campo FORMA PAGO 10 no es un número válido. Valor: " & ValuesList(27) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), "FORMA PAGO 10", Format(lngLineFile, "##,##0")))

  'intPLEGAL
  intPLEGAL = If(String.IsNullOrEmpty(ValuesList(28).Trim()), -1, ValidateRange(ErrorN32(ValuesList(28), "El campo PROPINA LEGAL no es un número válido. Valor: " & ValuesList(28) & " no posee el formato esperado en la línea " & Format(lngLineFile, "##,##0")), 0, 2, "Propina Legal", Format(lngLineFile, "##,##0")))

 End If

End Sub

''' <summary>
''' Trims the text and cuts it at the first ".", so " 12.75" gives "12" and "3.00" gives "3". Text
''' without a dot comes back as given, untrimmed. The parameter is untyped, so Trim, Contains and
''' Substring are resolved at run time.
''' </summary>
Public Function NoDecimals(ByVal strValue) As String
 If strValue.Trim.Contains(".") Then
  Return strValue.Trim.Substring(0, strValue.Trim.IndexOf("."))
 End If

 Return strValue
End Function

''' <summary>
''' Logs a non-empty message and returns Nothing. Callers store that Nothing as 0 in numeric fields
''' and keep it as Nothing in text fields.
''' </summary>
Public Function ErrorWriterReturnNothing(ByVal strMessage As String) As String
 If Not String.IsNullOrEmpty(strMessage) Then Utility.InformacionInsertar(strMessage)
 Return Nothing
End Function

''' <summary>
''' Logs when the number falls outside intMin..intMax. Both ends are accepted, since the test is
''' "&gt; intMin - 1" and "&lt; intMax + 1": with 1 and 4, the values 1 and 4 pass while 0 and 5 are
''' logged. The input is returned unchanged either way, so an out-of-range value is still stored.
''' Empty input is returned without a check.
''' </summary>
Public Function ValidateRange(ByVal strNumber As String, ByVal intMin As Integer, ByVal intMax As Integer, ByVal strFieldName As String, Optional ByVal strNoLinea As String = "") As String
 Dim strLine As String = ""
 If Not String.IsNullOrEmpty(strNoLinea) Then strLine = " en la línea " & strNoLinea & " "


 If Not String.IsNullOrEmpty(strNumber) Then
  ' In AssingValues the input is the integer text from ErrorN32, so a non-numeric field arrives as
  ' "0". For the subtype, "0" is logged as outside 1-4. For the legal tip, "0" passes as inside
  ' 0-2.
  If Not (Convert.ToInt64(strNumber) > intMin - 1 And Convert.ToInt64(strNumber) < intMax + 1) Then
   Utility.InformacionInsertar("El campo " & strFieldName & " no está dentro del rango " & intMin.ToString & " - " & intMax.ToString & ". ")
  End If
 End If

 Return strNumber

End Function

''' <summary>
''' Expects hhmmss after colons are removed. It logs a wrong length, non-numeric text, an hour
''' outside 0-24, or minutes or seconds outside 0-59, and always returns the input. "123045" passes;
''' "256000" logs both the hour 25 and the minutes 60. It has no declared return type, so it returns
''' Object.
''' </summary>
Public Function ValidateHours(ByVal strHour As String, Optional ByVal strNoLinea As String = "")
 Dim strLine As String = ""
 If Not String.IsNullOrEmpty(strNoLinea) Then strLine = " en la línea " & strNoLinea & " "

 If strHour.Length <> 6 Then
  Utility.InformacionInsertar("El formato de hora no posee los suficientes caracteres [" & strHour & "]" & strLine)
 ElseIf Not IsNumeric(strHour) Then
  Utility.InformacionInsertar("La hora [" & strHour & "] no es numérica." & strLine)
 Else
  If Not (Convert.ToInt32(strHour.Substring(0, 2)) > -1 And Convert.ToInt32(strHour.Substring(0, 2)) < 25) Then
   Utility.InformacionInsertar("La hora [" & strHour.Substring(0, 2) & "] no es una hora válida." & strLine)
  End If
  If Not (Convert.ToInt32(strHour.Substring(2, 2)) > -1 And Convert.ToInt32(strHour.Substring(2, 2)) < 60) Then
   Utility.InformacionInsertar("Los minutos [" & strHour.Substring(2, 2) & "] no son válidos." & strLine)
  End If
  If Not (Convert.ToInt32(strHour.Substring(4, 2)) > -1 And Convert.ToInt32(strHour.Substring(4, 2)) < 60) Then
   Utility.InformacionInsertar("Los segundos [" & strHour.Substring(4, 2) & "] no son válidos." & strLine)
  End If
 End If

 Return strHour
End Function

''' <summary>
''' Logs non-numeric text and values not above zero. Text that IsNumeric accepts but Convert.ToInt64
''' rejects, such as "1.5", is caught and logged as holding an invalid character. The input is
''' returned unchanged, and empty input passes without a message.
''' </summary>
Public Function ValidateRNC(ByVal strRNC As String, Optional ByVal strNoLinea As String = "") As String
 Dim strLine As String = ""
 If Not String.IsNullOrEmpty(strNoLinea) Then strLine = " en la línea " & strNoLinea & " "

 If String.IsNullOrEmpty(strRNC) = False Then
  If IsNumeric(strRNC) = False Then
   Utility.InformacionInsertar("El RNC [" & strRNC & "] no es numérico" & strLine)
  Else
   Try
    If Convert.ToInt64(strRNC) <= 0 Then Utility.InformacionInsertar("El RNC [" & strRNC & "] no es mayor que cero" & strLine)
   Catch ex As Exception
    Utility.InformacionInsertar("El RNC [" & strRNC & "] posee un caracter inválido" & strLine)
   End Try
  End If
 End If

 Return strRNC

End Function

''' <summary>
''' Returns True for empty or blank input. Otherwise it removes every listed letter, "ñ" and "Ñ"
''' included, and every digit. Any character left over is logged and gives False; if none is left,
''' the result is True only when a digit was present. "AB123" gives True, "ABC" gives False without
''' a message, and "12-3" logs "-" and gives False.
''' </summary>
Public Function ValidateRNC2(ByVal strRNC As String, Optional ByVal strNoLinea As String = "") As Boolean
 Dim strLine As String = ""
 Dim tmpAlpha As Boolean = False
 Dim tmpNumeric As Boolean = False
 Dim tmpStrRNC As String = String.Empty

 If Not String.IsNullOrEmpty(strNoLinea) Then strLine = " en la línea " & strNoLinea & " "

 If String.IsNullOrEmpty(strRNC.Trim) = False Then
  Dim Alphabet() As String = {"a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "ñ", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", "z", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "Ñ", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"}
  Dim Numerics() As String = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "0"}

  'Comprueba que la cadena posea caracteres numéricos
  tmpStrRNC = strRNC
  For Each strL As String In Alphabet
   tmpStrRNC = tmpStrRNC.Replace(strL, String.Empty)
   If strRNC.Contains(strL) Then tmpAlpha = True
  Next

  For Each varL As String In Numerics
   tmpStrRNC = tmpStrRNC.Replace(varL, String.Empty)
   If strRNC.Contains(varL) Then tmpNumeric = True
  Next

  If tmpStrRNC.Length > 0 Then
   Utility.InformacionInsertar("El campo Identificacion del Cliente posee caracteres inválidos [" & tmpStrRNC & "]" & strLine)
   Return False
  End If

  Return tmpNumeric
 End If

 Return True

End Function

''' <summary>
''' Returns the input unchanged, as Object, and only logs. With blValidateExist True it checks only
''' for empty text, returning Nothing in that case and skipping the numeric checks. Otherwise it
''' logs non-numeric text and, when blValidateGreaterThanZero is set, values at or below zero.
''' </summary>
Public Function ValidateNumber(ByVal strNumber As String, Optional ByVal strFieldName As String = "", Optional ByVal strNoLinea As String = "", Optional ByVal blValidateGreaterThanZero As Boolean = False, Optional ByVal blValidateExist As Boolean = False)
 Dim strLine As String = ""
 If Not String.IsNullOrEmpty(strNoLinea) Then strLine = " en la línea " & strNoLinea & " "

 If blValidateExist = True Then
  If String.IsNullOrEmpty(strNumber) Then
   Utility.InformacionInsertar("El campo " & strFieldName & " no puede estar vacío" & strLine)
   Return Nothing
  End If

 Else
  If (IsNumeric(strNumber)) Then
   If blValidateGreaterThanZero = True Then
    ' Text containing "." is compared as Decimal and other text as Int64, so both "0.00" and "0"
    ' are reported as not above zero.
    If InStr(strNumber, ".", CompareMethod.Text) > 0 Then
     If Convert.ToDecimal(strNumber) <= Decimal.Zero Then Utility.InformacionInsertar("El campo " & strFieldName & " no es mayor que cero" & strLine)
    Else
     If Convert.ToInt64(strNumber) <= 0 Then Utility.InformacionInsertar("El campo " & strFieldName & " no es mayor que cero" & strLine)
    End If
   End If
  Else
   Utility.InformacionInsertar("El campo  " & strFieldName & " no es un número válido" & strLine)
  End If
 End If

 Return strNumber

End Function


#Region "Filtros Validar"

''' <summary>
''' Parses the trimmed text as Int32. On failure, or when validateGreaterThanZero is set and the
''' value is at or below zero, it logs strMessage and returns 0, so "-3" with the flag gives 0. Both
''' cases log the same message.
''' </summary>
Public Function ErrorN32(val As String, Optional strMessage As String = "", Optional validateGreaterThanZero As Boolean = False) As Integer
 Dim intValor As Integer = 0

 If Int32.TryParse(val.Trim(), intValor) = False Then
  Utility.InformacionInsertar(strMessage)
  Return 0
 Else
  If validateGreaterThanZero = True Then
   If intValor <= 0 Then
    Utility.InformacionInsertar(strMessage)
    Return 0
   End If
  End If
 End If

 Return intValor
End Function


''' <summary>
''' Works like ErrorN32 but for Decimal, with Decimal.TryParse following the current culture's
''' number format. A failed parse, or a value at or below zero when the flag is set, is logged and
''' returns Decimal.Zero.
''' </summary>
Public Function ErrorDBL(val As String, Optional strMessage As String = "", Optional validateGreaterThanZero As Boolean = False) As Decimal
 Dim decValor As Decimal = Decimal.Zero

 If Decimal.TryParse(val.Trim(), decValor) = False Then
  Utility.InformacionInsertar(strMessage)
  Return Decimal.Zero
 Else
  If validateGreaterThanZero = True Then
   If decValor <= Decimal.Zero Then
    Utility.InformacionInsertar(strMessage)
    Return Decimal.Zero
   End If
  End If
 End If

 Return decValor
End Function

#End Region

 End Class
