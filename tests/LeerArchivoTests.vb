Public Class LeerArchivoTests

    ''' <summary>
    ''' Sequences 1 and 2 of printer 000001 match the NIF range Linea1 writes into its fields 19 and
    ''' 20.
    ''' </summary>
    Private Const NIF1 As String = "0000010000000001"
    Private Const NIF2 As String = "0000010000000002"

    <Fact>
    Public Sub ArchivoCorrecto_EsValidoSinMensajes()
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3(), Linea1(), Linea2(NIF1), Linea2(NIF2)))
        Assert.True(oLeerArchivo.ValidarArchivo())
        Assert.Equal(String.Empty, Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub ArchivoConErrores_NombraLasLineas()
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3(), Linea1(), Linea2(NIF1, "123456787"), Linea2(NIF2, "1{", "20261341"), Linea1("2").Replace("A1B2C3||1||", "A1B2C3||1{||")))
        Assert.False(oLeerArchivo.ValidarArchivo())
        Assert.Contains("Línea No.3 - El Valor [123456787] del Campo RNC Retail es inválido.", Utility.Mensajes)
        Assert.Contains("Línea No.4 - El Valor [1{] del Campo RNC Retail es inválido.", Utility.Mensajes)
        Assert.Contains("Línea No.4 - La Fecha de la Transacción 20261341 es inválida.", Utility.Mensajes)
        Assert.Contains("Línea No.5 - El Valor [1{] del Campo ID Impresora es inválido.", Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub ZRepetidoYFaltante_SeReportan()
        Dim unused As New LeerArchivo(Escribir(Linea3(), Linea1("1"), Linea2(NIF1), Linea1("1"), Linea2(NIF2), Linea1("4"), Linea2(NIF2)))
        Assert.Contains("La Linea No.2 Con el NIF 1 y el Z No.1 esta Duplicado.", Utility.Mensajes)
        Assert.Contains("La Linea No.4 Con el NIF 1 y el Z No.1 esta Duplicado.", Utility.Mensajes)
        Assert.Contains("Falta el Z Número 2 del ID de Impresora 1.", Utility.Mensajes)
        Assert.Contains("Falta el Z Número 3 del ID de Impresora 1.", Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub HoraInvalida_SeReportaSinCambiarElResultado()
        ' Hour 25 produces a message, but ValidarArchivo still returns True.
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3(), Linea1(), Linea2(NIF1, strHora:="250000"), Linea2(NIF2)))
        Assert.True(oLeerArchivo.ValidarArchivo())
        Assert.Contains("La hora [25] no es una hora válida.", Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub Cancelar_DetieneAntesDelDetalle()
        ' The header's missing HASH keeps the run from reaching the RNC and period message boxes.
        Dim oLeerArchivo As New LeerArchivo(Escribir(Linea3().Replace("A1B2C3", ""), Linea1(), Linea2("123")))
        oLeerArchivo.CancelarProceso = True
        Assert.False(oLeerArchivo.ValidarArchivo())
        Assert.Equal("Proceso Cancelado.", oLeerArchivo.ProcesoInfo)
        Assert.Contains("Línea No.1 - El campo del HASH es requerido.", Utility.Mensajes)
        Assert.DoesNotContain("Línea No.3", Utility.Mensajes)
    End Sub

    <Fact>
    Public Sub ArchivoInexistente_Lanza()
        ' Assert.Throws needs the exact Exception type, so a subclass would fail this test.
        Dim ex = Assert.Throws(Of Exception)(Function() New LeerArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "no-existe.txt")))
        Assert.Equal("Archivo a Procesar no Existe.", ex.Message)
    End Sub

End Class
