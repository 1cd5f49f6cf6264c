Imports nspaceLannerix

''' <summary>
''' The typed DataSets the printed listings are built on: rows go in and come back through the typed
''' members. (The DataSet itself takes its name from the hidden text, so these use its typed tables.)
''' </summary>
Public Class DataSetsTests

    <Fact>
    Public Sub QuoteRowsReadBackThroughTypedMembersAndRaiseRowChanged()
        Dim quotes As New dsListadoPresupuestos.presupuestosDataTable()
        Dim seen As New List(Of String)
        AddHandler quotes.presupuestosRowChanged, Sub(sender, e) seen.Add(e.Action.ToString() & " " & e.Row.cod)

        Dim quote = quotes.AddpresupuestosRow(7, "P-7", "2024/7", "Cocina", "", "", #1/2/2024#, #2/1/2024#, 30, Nothing, Nothing, 100D, 90D, 21D, "108,90", "10", "108,90")
        quote.obs = "Entregar por la tarde"

        Assert.Same(quote, quotes.FindByid(7))
        Assert.Equal("Cocina", quotes(0).res)
        Assert.Equal(21D, quotes(0).iva)
        Assert.Equal("Entregar por la tarde", quotes(0).obs)
        Assert.Equal({"Add P-7", "Change P-7"}, seen)
    End Sub

    <Fact>
    Public Sub AQuoteHoldsMoreThanOneDetailLine()
        Dim lines As New dsListadoPresupuestos.lineas_detalleDataTable()
        For id = 1 To 2
            Dim line = lines.NewRow()
            line("id") = id
            line("id_presupuesto") = 7
            lines.Rows.Add(line)
        Next
        Assert.Equal(2, lines.Rows.Count)
    End Sub

    <Fact>
    Public Sub CompanyRowReadsBackItsTaxIdAndPostcode()
        Dim companies As New dsListadoPresupuestos.empresaDataTable()

        Dim company = companies.AddempresaRow("Muebles Sur", "B12345678", "Calle Mayor 1", "", "", "", "", 0, Nothing, "41001", "Sevilla", "Sevilla", "", "", "")

        Assert.Equal("B12345678", company.CIF)
        Assert.Equal("41001", company.CP)
    End Sub

End Class
