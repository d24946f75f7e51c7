''' <summary>
''' Checks single rules, one file per case: the order of line types, the field count of each type,
''' the header version's effect on type 1 lines, an exception inside a type 1 line, the RNC check
''' digit, the date length, and a required Z number. Most cases compare Utility.Mensajes as a whole,
''' so each expects exactly one message and its trailing NewLine.
''' </summary>
Public Class ReglasTests

    <Theory>
    <InlineData(2, "Línea No.2 - El Tipo de Línea debe ser 1 y/o la anterior Línea Tipo 3.")>
    <InlineData(3, "Línea No.3 - Secuencia de Tipo de Línea Inválido.")>
    Public Sub OrdenDeLineas(intLinea As Integer, strMensaje As String)
        ' A type 2 line on line 2, or a second type 1 line right after the first.
        Dim aLineas() As String = {Linea3(), Linea1(), Linea1()}
        If intLinea = 2 Then aLineas = {Linea3(), Linea2("0000010000000001")}
        Dim oLeerArchivo As New LeerArchivo(Escribir(aLineas))
        Assert.False(oLeerArchivo.ValidarArchivo())
        Assert.Equal(strMensaje & Environment.NewLine, Utility.Mensajes)
    End Sub

    <Theory>
    <InlineData(1, "3")>
    <InlineData(2, "1")>
    <InlineData(3, "2")>
    Public Sub EstructuraDeCampos(intLinea As Integer, strTipo As String)
        Dim aLineas() As String = {Linea3(), Linea1(), Linea2("0000010000000001")}
        ' Cutting at the last "||" drops one field, for example 24 fields become 23 on the type 1
        ' line.
        aLineas(intLinea - 1) = aLineas(intLinea - 1).Substring(0, aLineas(intLinea - 1).LastIndexOf("||"))
        Dim oLeerArchivo As New LeerArchivo(Escribir(aLineas))
        Assert.False(oLeerArchivo.ValidarArchivo())
        Assert.Equal("Línea No." & intLinea & " - La Estructura del Identificador del Tipo de Línea " & strTipo & " es inválido." & Environment.NewLine, Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub Linea1CortaParaLaVersion10()
        ' Ten more separators turn the 13-field header into 23 fields. After that header, the
        ' usual 24-field type 1 line is reported as malformed.
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3() & "||||||||||", Linea1(), Linea2("0000010000000001")))
        Assert.False(oLeerArchivo.ValidarArchivo())
        Assert.Equal("Línea No.2 - La Estructura del Identificador del Tipo de Línea 1 es inválido." & Environment.NewLine, Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub ExcepcionEnLinea1_CuentaComoError()
        ' The ten-digit sequence of the NIF Inicial is beyond the Integer range.
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3(), Linea1().Replace("0000010000000001", "0000019999999999"), Linea2("0000010000000001"), Linea2("0000010000000002")))
        ' Only the False result is checked, not the message text.
        Assert.False(oLeerArchivo.ValidarArchivo())
    End Sub

    <Theory>
    <InlineData("123456786", True)>
    <InlineData("123456787", False)>
    <InlineData("00100000009", True)>
    Public Sub DigitoVerificadorDelRNC(strRnc As String, blnValido As Boolean)
        ' An 11-digit value is accepted here as well as the 9-digit ones.
        Assert.Equal(blnValido, Utility.RncValido(strRnc))
    End Sub

    <Fact>
    Public Sub FechaCorta()
        ' A 7-character date is rejected, and the message carries the line number passed in.
        Assert.Equal("Línea No.3 - La Fecha de la Transacción 2026120 es inválida.", Utility.Fecha_Valida("2026120", 3))
    End Sub

    <Fact>
    Public Sub ZRequeridoConVentas()
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3(), Linea1(""), Linea2("0000010000000001")))
        Assert.False(oLeerArchivo.ValidarArchivo())
        Assert.Equal("Línea No.2 - El campo Número del Informe Z es requerido." & Environment.NewLine, Utility.Mensajes)
    End Sub

End Class
