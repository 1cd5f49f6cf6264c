Imports System.ComponentModel

''' <summary>The export window.</summary>
Public Class ExportWindowTests
    ''' <summary>
    ''' Fresh local and Deco folders for each test; the constructor puts two empty catalogue files,
    ''' AB_CD_3 and EF_GH_1, in the local one.
    ''' </summary>
    Private ReadOnly local As String = NewFolder(), deco As String = NewFolder()

    Public Sub New()
        SetGlobal("gg_rutaCatalogos", local)
        SetGlobal("gg_rutaCatalogosDeco", deco)
        File.WriteAllText(local & "AB_CD_3.dls", "")
        File.WriteAllText(local & "EF_GH_1.dls", "")
    End Sub

    <Fact>
    Public Sub ExportListLeavesOutCataloguesThatAreNotAuthorised()
        Using form As New frmExportarCatalogos(False)
            form.Show()
            ' The grid starts empty even though the local folder holds two catalogue files.
            Assert.Equal(0, CType(Member(form, "DgCatalogos"), DataGridView).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SelectAllThenDeleteRemovesTheSelectedCataloguesFiles()
        Directory.CreateDirectory(deco & "AB/CD")
        Using form As New frmExportarCatalogos(False)
            form.Show()
            Dim grid As DataGridView = Member(form, "DgCatalogos")
            ' The grid is filled directly with two Catalogo rows, so the delete does not depend on
            ' what the form lists by itself.
            grid.DataSource = New List(Of Catalogo) From {
                New Catalogo("AB\CD", "AB CD", "CD", "AB_CD_3.dls", "3", "", "0", "AB\CD"),
                New Catalogo("EF\GH", "EF GH", "GH", "EF_GH_1.dls", "1", "", "0", "EF\GH")}
            Run(form, "btnSeleccionarTodos_Click", Nothing, EventArgs.Empty)
            Assert.True(grid.Rows.Cast(Of DataGridViewRow).All(Function(r) CBool(r.Cells(0).Value)))

            grid.ClearSelection()
            grid.Rows(0).Selected = True
            grid.Focus()
            ' The delete asks for confirmation in a Mensaje dialog; pressing Yes on it keeps the
            ' modal dialog from blocking the test.
            AnswerNextDialog("btnSi")
            ' ProcessCmdKey is called directly with an empty Message and the Delete key, acting as
            ' that key pressed on the focused grid.
            Run(form, "ProcessCmdKey", New Message(), Keys.Delete)
            Dim worker As BackgroundWorker = Member(form, "SubProcess")
            Dim until As Date = Now.AddSeconds(20)
            ' The deletion runs on the form's BackgroundWorker, so the test pumps messages until
            ' the worker is idle and the file is gone, giving up after 20 seconds so that the
            ' asserts fail instead of the test hanging.
            Do While (worker.IsBusy OrElse File.Exists(local & "AB_CD_3.dls")) AndAlso Now < until
                Application.DoEvents()
            Loop
        End Using
        Assert.False(File.Exists(local & "AB_CD_3.dls"))
        Assert.False(Directory.Exists(deco & "AB/CD"))
        ' Select-all checked both rows, but only the selected first row is deleted; the other
        ' catalogue keeps its file.
        Assert.True(File.Exists(local & "EF_GH_1.dls"))
    End Sub
End Class
