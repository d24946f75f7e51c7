''' <summary>
''' Exercises SecuenciaYDuplicados in the order the window uses: InsertarLineas loads the file, then
''' DetermineDuplicated and Validate_Secuence report on what was loaded. The tests also read the
''' period and the most common printer that the load sets. They cover jumps in a printer's NIF
''' sequence, a repeated NIF, a sequence too large to load, and a file with no sales lines.
''' </summary>
Public Class SecuenciaYDuplicadosTests

    <Fact>
    Public Sub SaltoEnSecuencia_ConPeriodoEImpresora()
        Dim oSecuencia As New SecuenciaYDuplicados
        Dim strFile As String = Escribir(Linea3(), Linea1(), Linea2("0000010000000001"), Linea2("0000010000000003"), Linea2("0000020000000001"), Linea2("0000010000000001"))
        ' An empty return means every line loaded.
        Assert.Equal(String.Empty, oSecuencia.InsertarLineas(strFile, New List(Of String)))
        ' Duplicates are listed with their 1-based file lines, separated by commas.
        Assert.Equal("El NIF 0000010000000001 está duplicado en las líneas 3, 6" & Environment.NewLine, oSecuencia.DetermineDuplicated())
        Dim strMensaje As String = oSecuencia.Validate_Secuence()
        Assert.Contains("La impresora con serie 000001 posee incongruencia en la secuencia de NIFs.", strMensaje)
        ' The repeated 1 would hide the missing 2 from a count of the range alone.
        Assert.Contains("Salto en la secuencia 1; Línea 6;", strMensaje)
        ' Sequence 3 after 1 on printer 000001 is reported at its own line.
        Assert.Contains("Salto en la secuencia 3; Línea 4;", strMensaje)
        ' Printer 000002 has a single NIF, so it gets no sequence message.
        Assert.DoesNotContain("000002", strMensaje)
        ' The period is the year and month of the date 20261201. Printer 000001 holds four of the
        ' five sales lines.
        Assert.Equal("202612", oSecuencia.strPeriodo)
        Assert.Equal("000001", oSecuencia.strMostCommonPrinter)
    End Sub

    <Fact>
    Public Sub NifDuplicado_SeReportaEnSusLineas()
        Dim oSecuencia As New SecuenciaYDuplicados
        oSecuencia.InsertarLineas(Escribir(Linea3(), Linea1(), Linea2("12345"), Linea2("00000A0000000009"), Linea2("0000010000000001"), Linea2("0000010000000001")), New List(Of String))
        ' The short NIF "12345" and the NIF containing a letter do not show up in the duplicate
        ' report.
        Assert.Equal("El NIF 0000010000000001 está duplicado en las líneas 5, 6" & Environment.NewLine, oSecuencia.DetermineDuplicated())
    End Sub

    <Fact>
    Public Sub SecuenciaFueraDeRango_NombraSuLinea()
        Dim oSecuencia As New SecuenciaYDuplicados
        Dim strMensaje As String = oSecuencia.InsertarLineas(Escribir(Linea3(), Linea1(), Linea2("0000010000000001"), Linea2("0000019999999999")), New List(Of String))
        Assert.Equal("Error introduciendo la información en la linea 4" & Environment.NewLine, strMensaje)
    End Sub

    <Fact>
    Public Sub SinLineasTipo2_NoHayComprobaciones()
        Dim oSecuencia As New SecuenciaYDuplicados
        oSecuencia.InsertarLineas(Escribir(Linea3(), Linea1()), New List(Of String))
        ' With only header and type 1 lines, no NIF is loaded and the check returns this text
        ' alone.
        Assert.Equal("No se puede realizar comprobaciones por que ninguna transacción posee un NIF válido.", oSecuencia.Validate_Secuence())
    End Sub

End Class
