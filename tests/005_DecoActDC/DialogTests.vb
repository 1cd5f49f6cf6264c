''' <summary>
''' Checks three pieces of the part's interface support, each on its own. The FTP listing parser
''' gets one Unix-style file line and one directory line, and a "total" line that must throw a plain
''' Exception. The Mensaje dialog is shown without blocking for each button set, and pressing the
''' named button must set g_respuesta and hide it. traducir gets a language table in gg_dsIdiomas
''' whose code contains an apostrophe and must translate the caption and a child label; the global
''' is then reset to an empty DataSet so later tests see no translations.
''' </summary>
Public Class DialogTests
    <Fact>
    Public Sub FTPLineParserReadsAUnixListingLine()
        Dim parser As New FTPLineParser()
        Dim file As FTPLineResult = parser.Parse("-rw-r--r--   1 0 1000 41943040 Jan 05 10:30 ab_cd_2.dls")
        Assert.Equal("ab_cd_2.dls", file.Name)
        Assert.False(file.IsDirectory)
        Assert.Equal(41943040L, file.Size)
        Assert.True(parser.Parse("drwxr-xr-x   2 0 1000 4096 Jan 05 10:30 2.1.0").IsDirectory)
        Assert.Throws(Of Exception)(Function() parser.Parse("total 8"))
    End Sub

    <Theory>
    <InlineData(botones.YesNo, "btnSi", Mensaje.respuesta.Yes)>
    <InlineData(botones.YesNo, "btnNo", Mensaje.respuesta.No)>
    <InlineData(botones.RetryCancel, "btnReintentar", Mensaje.respuesta.reintentar)>
    <InlineData(botones.ActualizarCancelar, "btnActualizar", Mensaje.respuesta.actualizar)>
    <InlineData(botones.OKOnly, "btnOk", Mensaje.respuesta.Ok)>
    Public Sub MensajeAnswersWithThePressedButton(ByVal buttons As botones, ByVal pressed As String, ByVal answer As Mensaje.respuesta)
        Using dialog As New Mensaje("Título", "Texto", buttons, iconos.Pregunta, tipoMsg.msgGeneral, "", 0)
            dialog.Show()
            CType(dialog.Controls.Find(pressed, True)(0), Button).PerformClick()
            Assert.Equal(answer, dialog.g_respuesta)
            Assert.False(dialog.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ACaptionWithAnApostropheIsTranslated()
        Dim idiomas As New DataSet
        Dim textos As DataTable = idiomas.Tables.Add("Resources")
        textos.Columns.Add("Codigo")
        textos.Columns.Add("Texto")
        textos.Rows.Add("Don't", "No")
        SetGlobal("gg_dsIdiomas", idiomas)
        Using form As New Form With {.Text = "Don't"}
            form.Controls.Add(New Label With {.Text = "Don't"})
            traducir(form)
            Assert.Equal("No", form.Text)
            Assert.Equal("No", form.Controls(0).Text)
        End Using
        SetGlobal("gg_dsIdiomas", New DataSet)
    End Sub
End Class
