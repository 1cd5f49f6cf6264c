Imports System.Reflection
Imports System.Windows.Forms
Imports nspaceLannerix
Imports AppGlobals

''' <summary>
''' Quotes, orders and payments on account, through the screens' own code on a database
''' made from the shipped schema (002_nspaceLannerix/db/*.sql) through the Jet stand-in.
''' </summary>
<Collection("AppData")>
Public Class QuotesTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder for each test instance: xUnit builds a new instance for every test, so each
    ''' test gets its own database and log file. The AppData collection keeps these tests from
    ''' running side by side on the shared AppData globals.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-quotes-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        File.WriteAllBytes(Path.Combine(_dir, "LanneRix.mdb"), {}) ' an empty file is an empty SQLite database
        ' The log goes into this test's folder, so anything the screens write there stays beside
        ' this test's database.
        AppData.gg_ficheroLog = Path.Combine(_dir, "LanneRix.log")
        AppData.gg_dsIdiomas = New DataSet ' as the start leaves it with no translations
        ' Called last, after the log path and the empty language set are in place, so the opening
        ' already sees them.
        OpenMainDatabase(Path.Combine(_dir, "LanneRix.mdb"))
    End Sub

    Private Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        ' Controls.Find with True also searches nested containers, and (0) takes the first match.
        ' A control that is missing or renamed fails here with an index error, and a control of
        ' the wrong type fails with a cast error.
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Raise(target As Control, method As String, args As EventArgs)
        ' The protected On* methods (OnKeyPress, OnKeyDown, OnClick) are what raise the matching
        ' events to the control's handlers. A wrong method name gives Nothing and a null
        ' reference, and an exception in a handler arrives wrapped in a TargetInvocationException.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>Whether the box's KeyPress handlers let the character through.</summary>
    Private Shared Function KeyAccepted(box As TextBox, c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        Raise(box, "OnKeyPress", e)
        ' Handlers refuse a character by setting Handled, so a character is accepted only if no
        ' handler marked it.
        Return Not e.Handled
    End Function

    ''' <summary>A key pressed in a focused control, through the form's key processing (ProcessCmdKey).</summary>
    Private Shared Sub Press(target As Control, key As Keys)
        ' Focus first, so form-level key code that looks at the focused control sees this one.
        target.Focus()
        ' &H100 is the Windows key-down message. The key code goes in WParam, and LParam stays
        ' zero (no repeat count or scan code).
        Dim msg = Message.Create(target.Handle, &H100, New IntPtr(CInt(key)), IntPtr.Zero)
        ' PreProcessMessage routes the key through ProcessCmdKey up the parent chain, which is how
        ' the form sees Return and Delete before the control does.
        target.PreProcessMessage(msg)
    End Sub

    ''' <summary>Runs the action while a timer answers every message box (Mensaje) it opens, Yes when asked; gives how many.</summary>
    Private Shared Function ClosingMessages(action As Action, Optional yes As Boolean = False) As Integer
        Dim seen = 0
        ' A Windows Forms timer ticks on the UI thread only while messages are being pumped. The
        ' action must therefore open its box modally, or pump messages some other way, or no tick
        ' runs and the count stays 0.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' ToList takes a snapshot, because closing a form changes
                                   ' Application.OpenForms during the loop. Each box is answered
                                   ' on the first tick that sees it, so it is counted once, and it
                                   ' may stay up for up to about 200 ms.
                                   For Each f In Application.OpenForms.OfType(Of Mensaje)().ToList()
                                       seen += 1
                                       Dim si = f.Controls.Find("btn2", True)
                                       ' btn2 is the button pressed as the Yes answer when yes is
                                       ' set. It is used only if it exists and is visible; in
                                       ' every other case the box is just closed.
                                       If yes AndAlso si.Length > 0 AndAlso si(0).Visible Then CType(si(0), Button).PerformClick() Else f.Close()
                                   Next
                               End Sub
            t.Start()
            ' Disposal at End Using stops the timer, so boxes opened after the action returns are
            ' neither answered nor counted.
            action()
        End Using
        Return seen
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the connection that OpenMainDatabase opened in the constructor.
        AppData.gg_cnLanneRix.Close()
    End Sub

    <Fact>
    Public Sub SearchListsCustomersByNameAndEnterOrEscapeHandsBackTheChoice()
        ' Rows go in by id, not in name order. The expected list Ana, Andrés, Luis (ids 3, 2, 1)
        ' shows that the search sorts by name, and that an empty search text lists every customer.
        Run("INSERT INTO t_clientes VALUES (1, 'Luis');" & vbLf & "INSERT INTO t_clientes VALUES (2, 'Andrés');" & vbLf & "INSERT INTO t_clientes VALUES (3, 'Ana');")
        AppData.gg_busca_por = "cliente"
        AppData.gg_busca_nombre = ""
        Using frm As New frmBuscar
            frm.Show()
            Dim list = Find(Of ListView)(frm, "lstListado")
            Assert.Equal({"3 Ana", "2 Andrés", "1 Luis"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
            ' Enter hands back the top row through the globals: id 3 and the name Ana.
            Raise(list, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal(3, AppData.gg_id_cliente)
            Assert.Equal("Ana", AppData.gg_busca_nombre)
        End Using

        AppData.gg_busca_por = "comercial"
        ' Preset to 5 so that the -1 after Escape proves Escape writes the value, rather than
        ' leaving an earlier one.
        AppData.gg_id_comercial = 5
        Using frm As New frmBuscar
            frm.Show()
            Dim list = Find(Of ListView)(frm, "lstListado")
            ' This test's database has no salespeople, so the list starts empty.
            Assert.Empty(list.Items)
            Raise(list, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.Equal(-1, AppData.gg_id_comercial)
        End Using
    End Sub

    <Fact>
    Public Sub SearchListsTheSalespeopleWhoseNameStartsWithTheTypedText()
        Run("INSERT INTO t_comerciales VALUES (1, 'Luis');" & vbLf & "INSERT INTO t_comerciales VALUES (2, 'Ana');")
        AppData.gg_busca_por = "comercial"
        ' "An" matches only names that start with it, so Ana is listed and Luis is not.
        AppData.gg_busca_nombre = "An"
        Using frm As New frmBuscar
            frm.Show()
            Assert.Equal({"Ana"}, Find(Of ListView)(frm, "lstListado").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub PaymentAmountTakesDigitsAndOneDecimalSeparatorUnlessOnlyWholeAmounts()
        Dim line As New LineaEntregaCuenta
        Dim box = Find(Of TextBox)(line, "txtLineaImporte")
        Dim accepted = Function(c As Char) KeyAccepted(box, c)
        ' The globals are set after the line is built, so the key handler reads them at each
        ' keypress.
        AppData.gg_separadorDecimal = ","c
        AppData.gg_soloEnteros = True
        ' In whole-amounts mode, digits and backspace (ChrW(8)) pass and the decimal separator is
        ' refused.
        Assert.True(accepted("7"c))
        Assert.False(accepted(","c))
        Assert.True(accepted(ChrW(8)))

        AppData.gg_soloEnteros = False
        box.Text = "12"
        ' With whole amounts off, the separator is accepted only while the text has none yet: "12"
        ' takes it, "12,5" refuses a second one.
        Assert.True(accepted(","c))
        box.Text = "12,5"
        Assert.False(accepted(","c))
        Assert.False(accepted("a"c))
    End Sub

    <Fact>
    Public Sub ElementLinePriceTakesOneDecimalSeparatorAMinusAndOnlyDigitsWhenWholeAmounts()
        Dim box = Find(Of TextBox)(New LineaDetalleElementos, "txtLineaPrecio")
        Dim accepted = Function(c As Char) KeyAccepted(box, c)
        AppData.gg_separadorDecimal = ","c
        AppData.gg_soloEnteros = False
        box.Text = "12,5"
        Assert.False(accepted(","c))
        box.Text = "12"
        ' Unlike the payment box, the price box also takes a minus sign.
        Assert.True(accepted("-"c))
        AppData.gg_soloEnteros = True
        ' Whole-amounts mode refuses the separator here too, and backspace still passes.
        Assert.False(accepted(","c))
        Assert.True(accepted(ChrW(8)))
    End Sub

    ''' <summary>A click on a row's expand icon (named PictureBox1 on every row), as the user gives it.</summary>
    Private Shared Sub ClickIcon(row As Control)
        ' The string indexer looks only at the row's direct children and gives Nothing when there
        ' is no PictureBox1, so Raise would then fail.
        Raise(row.Controls("PictureBox1"), "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>A composition row holding one group in its sub-line table, as the quote and order windows lay them out.</summary>
    Private Shared Function CompositionWithGroup(Of TRow As {Control, New})(group As Control) As TRow
        Dim row As New TRow
        ' Both lookups use direct-children indexers, so the row must keep Panel1 holding
        ' TableLayoutPanel2. The group is placed at column 0, row 0.
        CType(row.Controls("Panel1").Controls("TableLayoutPanel2"), TableLayoutPanel).Controls.Add(group, 0, 0)
        Return row
    End Function

    <Fact>
    Public Sub CompositionRowExpandsAndCollapsesOnItsIconAndLeavesItsGroupReadyToExpand()
        ' The group is tied to composition C1 and holds two elements.
        Dim group As New LineaDetalleGrupos With {.compo = "C1", .numElem = 2}
        Dim row = CompositionWithGroup(Of LineaDetalleComposicion)(group)
        ClickIcon(row)
        Assert.Equal(54, row.Height) ' 27 plus one row per sub-line
        ClickIcon(row)
        Assert.Equal(27, row.Height)
        ' Re-expands the row, so the group's own click that follows opens the group rather than
        ' finding it out of step.
        ClickIcon(row)
        ClickIcon(group)
        ' A quote group grows 24 per element: 27 + 48 = 75. The composition row grows by the same
        ' 48, from 54 to 102.
        Assert.Equal(27 + 24 * 2, group.Height)
        Assert.Equal(54 + 24 * 2, row.Height)
    End Sub

    <Fact>
    Public Sub OrderCompositionRowLeavesItsGroupReadyToExpandAfterCollapsing()
        Dim group As New LineaDetalleGruposPedidos With {.compo = "C1", .numElem = 2}
        Dim row = CompositionWithGroup(Of LineaDetalleComposicionPedidos)(group)
        ClickIcon(row)
        ClickIcon(row)
        ' The third click leaves the row expanded at 54, ready for the group click.
        ClickIcon(row)
        Assert.Equal(54, row.Height)
        ClickIcon(group)
        ' Order groups use 26 per element, not 24: the group is 27 + 52 = 79 and the row is 54 +
        ' 52 = 106.
        Assert.Equal(27 + 26 * 2, group.Height)
        Assert.Equal(54 + 26 * 2, row.Height)
    End Sub

    <Fact>
    Public Sub OrderGroupWithoutCompositionExpandsAndCollapsesOnItsIcon()
        ' No compo is set, so the group stands alone and its icon resizes only the group itself,
        ' toggling between 79 and 27.
        Dim group As New LineaDetalleGruposPedidos With {.numElem = 2}
        ClickIcon(group)
        Assert.Equal(27 + 26 * 2, group.Height)
        ClickIcon(group)
        Assert.Equal(27, group.Height)
        ClickIcon(group)
        Assert.Equal(27 + 26 * 2, group.Height)
    End Sub

    <Fact>
    Public Sub DuplicateCodeOfAQuoteWithAnOpenOrderCannotBeUpdatedOverAFreeCodeCan()
        AppData.gg_id_usuario = 1
        ' The second value of each quote row is the owning user, as the comment below relies on.
        ' Both quotes have an order.
        Run("INSERT INTO presupuestos_cab VALUES ('P-1', 1, 'C1');" & vbLf & "INSERT INTO pedidos_cab VALUES ('O-1', 'P-1', 1, 0);" & vbLf &
            "INSERT INTO presupuestos_cab VALUES ('P-2', 2, 'C2');" & vbLf & "INSERT INTO pedidos_cab VALUES ('O-2', 'P-2', 2, 0);")
        Using frm As New frmPresupuestoDuplicado("P-1", "")
            frm.Show()
            ' P-1 is this user's quote and has an order, so updating over it is disabled and the
            ' text names the order.
            Assert.False(Find(Of Button)(frm, "btnActualizar").Enabled)
            Assert.Contains("pedido [P-1]", Find(Of Label)(frm, "lblTexto").Text)
        End Using
        ' P-2 is another user's: for this user the code is free.
        Using frm As New frmPresupuestoDuplicado("P-2", "")
            frm.Show()
            Assert.True(Find(Of Button)(frm, "btnActualizar").Enabled)
            Assert.Contains("duplicado", Find(Of Label)(frm, "lblTexto").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ACodeWhoseQuoteHasNoOrderIsOfferedForTheQuoteAndNotRefused()
        AppData.gg_id_usuario = 1
        Run("INSERT INTO presupuestos_cab VALUES ('P-3', 1, 'C3');")
        ' codigo is set to the existing quote's code, and P-3 has no order rows.
        Using frm As New frmPresupuestoDuplicado("P-3", "") With {.codigo = "P-3"}
            frm.Show()
            ' Exactly one message box opens and is answered Yes. That answer leaves accion at
            ' ActualizarPre_Ped rather than a refusal.
            Assert.Equal(1, ClosingMessages(Sub() Find(Of Button)(frm, "btnNuevo").PerformClick(), yes:=True))
            Assert.Equal(frmPresupuestoDuplicado.DuplicadoResp.ActualizarPre_Ped, frm.accion)
        End Using
    End Sub

    <Fact>
    Public Sub ANewCompositionReferenceFollowsTheHighestStoredNumber()
        Run("CREATE TABLE presupuestosdeta (id INTEGER PRIMARY KEY, id_cabecera INTEGER, campoc20 TEXT);" & vbLf &
            "INSERT INTO presupuestosdeta (id_cabecera, campoc20) VALUES (4, 'SOFA_3'), (4, 'SOFA_1');")
        AppData.gg_separador_compo = "_"
        ' The next number is the highest stored plus one (3 + 1 = 4), not the row count plus one,
        ' which would give SOFA_3.
        Assert.Equal("SOFA_4", DataLayer.DL_General.getRefCompo("SOFA", 4))
        ' Reset, because the AppData globals outlive this test and would otherwise carry into
        ' later ones.
        AppData.gg_separador_compo = Nothing
    End Sub

    <Fact>
    Public Sub UpdatingALineStoresEachAmountInItsOwnColumn()
        Run("CREATE TABLE presupuestosdeta (id INTEGER PRIMARY KEY, alto DOUBLE, ancho DOUBLE, fondo DOUBLE, especial INTEGER, especial_ancho INTEGER, especial_alto INTEGER, especial_fondo INTEGER, funcion_aux TEXT, funcion_calcula TEXT," &
            " precio DOUBLE, importe_especial DOUBLE, incremento_especial_moneda DOUBLE, importe_punto DOUBLE, neto DOUBLE, punto DOUBLE, importe DOUBLE, precio_grupo DOUBLE, importe_grupo DOUBLE, importe_neto_grupo DOUBLE);" & vbLf &
            "INSERT INTO presupuestosdeta (id) VALUES (1);")
        ' precio 1, importe 2, importe_especial 3, incremento 4, importe_punto 5, neto 6, punto 7, group 8, 9, 10
        DataLayer.DL_General.actualizarLineasDetalle(1, "10", "20", "30", False, False, False, False, "fa", "fc", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10")
        ' The expected values show that this call leaves funcion_aux unset while funcion_calcula
        ' takes "fc". Of the three group amounts, only importe_neto_grupo (10) is checked.
        Assert.Equal({"", "fc", "1", "2", "3", "4", "5", "6", "7", "10"},
                     {"funcion_aux", "funcion_calcula", "precio", "importe", "importe_especial", "incremento_especial_moneda", "importe_punto", "neto", "punto", "importe_neto_grupo"}.Select(Function(c) CStr(Scalar("SELECT " & c & " FROM presupuestosdeta WHERE id=1"))))
    End Sub

    <Fact>
    Public Sub InsertingALineStoresEachValueInItsOwnColumn()
        Run("CREATE TABLE LineasDetalle (id_presupuesto,catalogo,id_catalogo,cref,ref,res,res_especial,res_parametrico,cdes,obs,alto,largo,fondo,orig_alto,orig_largo,orig_fondo,cantidad,id_padre,padre," &
            "aca_pri,aca_asp,aca_comb,decoentity_id,tipo,especial,especial_ancho,especial_alto,especial_fondo,ignora_incremento_especial,es_decodata,oculto,funcion_aux,funcion_calcula,estilo,precio,importe," &
            "importe_especial,incremento_especial_moneda,importe_punto,importe_neto,punto,plus,formula_medicion,sim_x,sim_z,dto,unidad,acabados,foto,parametros,formula_medicion_decodata,precioGrupo,importeGrupo," &
            "importeNetoGrupo,precio_minimo,precio_maximo,orden_global,nombre_catalogo,orden_dls,posicion,cortes,posiciones,ordenacion_lineas,tieneRPL,res_original,no_actualizar,compo,nuevo_elem_grupo,id_entidades_deco);")
        ' Original sizes 71 x 121 x 81, hidden, function "fa", composition "C", point amount 5, a new group element.
        DataLayer.DL_General.insertarLineasDetalle(4, 9, "CAT", 1, "R1", "R1", "Mesa", "", "", "Mesa", "", "70", "120", "80", "71", "121", "81", "2", 0, 0, 0, 0, "0", 2,
            False, False, False, False, False, False, True, "fa", "fc", "st", "1", "2", "3", "4", "6", "7", "", "", "0", "0", "0", "m", "", Nothing, "", "", "8", "9", "10", "0", "0",
            "", "", "", "", "", "", "", False, "", False, "C", "5", True, "")
        ' The original sizes 71/121/81 differ from the current 70/120/80, so storing current sizes
        ' in the orig_ columns would fail.
        Assert.Equal({"71", "121", "81", "fa", "5", "C"},
                     {"orig_alto", "orig_largo", "orig_fondo", "funcion_aux", "importe_punto", "compo"}.Select(Function(c) CStr(Scalar("SELECT " & c & " FROM LineasDetalle"))))
        ' CBool, because the flag comes back from the database as a stored value rather than a
        ' .NET Boolean.
        Assert.True(CBool(Scalar("SELECT oculto FROM LineasDetalle")))
        Assert.True(CBool(Scalar("SELECT nuevo_elem_grupo FROM LineasDetalle")))
    End Sub

    <Fact>
    Public Sub PaymentConceptsAreListedAddedAndRenamedWithEnterAndAKnownNameIsRefused()
        Run("INSERT INTO entrgsacuenta VALUES (1, 'Señal');")
        Using frm As New frmEntregasCuenta
            frm.Show()
            frm.Activate()
            Dim list = Find(Of ListBox)(frm, "ltbECuenta")
            Dim box = Find(Of TextBox)(frm, "txtECuenta")
            Assert.Equal({"Señal"}, list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)))

            box.Text = "Transferencia"
            ' With nothing selected in the list, Return in the box adds the text as a new concept.
            Press(box, Keys.Return)
            Assert.Equal({"Señal", "Transferencia"}, list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)))
            ' 2L, because SQLite returns integer columns as Int64.
            Assert.Equal(2L, Scalar("SELECT id FROM entrgsacuenta WHERE ECuentas = 'Transferencia'"))

            list.SelectedIndex = 0
            ' Selecting an entry copies its name into the box, and Return then renames that entry
            ' (id 1) instead of adding one.
            Assert.Equal("Señal", box.Text)
            box.Text = "Señal y resto"
            Press(box, Keys.Return)
            Assert.Equal("Señal y resto", Scalar("SELECT ECuentas FROM entrgsacuenta WHERE id = 1"))

            box.Text = "Transferencia"
            ' With a name the list already has, Return opens one message box and the table keeps
            ' its two rows.
            Assert.Equal(1, ClosingMessages(Sub() Press(box, Keys.Return)))
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM entrgsacuenta"))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAConceptAfterAnotherUserDeletedOneShowsTheChosenConcept()
        Run("INSERT INTO entrgsacuenta VALUES (1, 'Señal');" & vbLf & "INSERT INTO entrgsacuenta VALUES (2, 'Transferencia');" & vbLf & "INSERT INTO entrgsacuenta VALUES (3, 'Cheque');")
        Using frm As New frmEntregasCuenta
            frm.Show()
            Dim list = Find(Of ListBox)(frm, "ltbECuenta")
            ' The delete happens after the form has loaded its three entries, so the list still
            ' shows them all.
            Run("DELETE FROM entrgsacuenta WHERE id = 1;") ' another user's delete
            list.SelectedIndex = 1
            ' Index 1 is Transferencia in the loaded list. The box text and SelectedValue (2) must
            ' come from that entry, not be shifted by the row removed underneath.
            Assert.Equal("Transferencia", Find(Of TextBox)(frm, "txtECuenta").Text)
            Assert.Equal(2L, CLng(list.SelectedValue))
        End Using
    End Sub

    <Fact>
    Public Sub OrdersListShowsAllSentOrClosedOrdersByTheChosenOption()
        ' Order 1 is sent and has a name. Order 2 is unsent and has none, so its name column shows
        ' "Nombre" instead.
        Run("INSERT INTO PEDIDOS (id_pedido, IDpres, Num_Pre, Nom_pre, enviado) VALUES (1, 10, 'P-10', 'Salón', 1);" & vbLf &
            "INSERT INTO PEDIDOS (id_pedido, IDpres, Num_Pre, enviado) VALUES (2, 11, 'P-11', 0);" & vbLf &
            "INSERT INTO Presupuesto VALUES (11, 'CERRADO');")
        Using frm As New frmListadoPedidos(Nothing)
            frm.Show()
            Dim list = Find(Of ListView)(frm, "lstPedidosFabrica")
            Dim rows = Function() list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(2).Text).ToArray()
            ' By default the list shows every order. The columns are read as Num_Pre, IDpres,
            ' Nom_pre.
            Assert.Equal({"P-10 10 Salón", "P-11 11 Nombre"}, rows())
            Find(Of RadioButton)(frm, "rbtEnviados").Checked = True
            Assert.Equal({"P-10 10 Salón"}, rows())
            Find(Of RadioButton)(frm, "rbtCerrados").Checked = True
            Assert.Equal({"P-11 11 Nombre"}, rows())
        End Using
    End Sub

    <Fact>
    Public Sub DeleteInThePaymentConceptsListRemovesAConceptNoQuoteUsesAndKeepsAUsedOne()
        Run("INSERT INTO entrgsacuenta VALUES (1, 'Señal');" & vbLf & "INSERT INTO entrgsacuenta VALUES (2, 'Transferencia');" & vbLf &
            "INSERT INTO entregas_cuenta (id, id_presupuesto, id_entrega, importe) VALUES (1, 1, 1, 300);")
        Using frm As New frmEntregasCuenta
            frm.Show()
            frm.Activate()
            Dim list = Find(Of ListBox)(frm, "ltbECuenta")
            list.SelectedIndex = 0
            ' Deleting the used Señal is answered Yes to its one message, yet both concepts
            ' remain.
            Assert.Equal(1, ClosingMessages(Sub() Press(list, Keys.Delete), yes:=True))
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM entrgsacuenta"))

            list.SelectedIndex = 1
            ' Deleting the unused Transferencia removes it from both the table and the list.
            Assert.Equal(1, ClosingMessages(Sub() Press(list, Keys.Delete), yes:=True))
            Assert.Equal("Señal", Scalar("SELECT group_concat(ECuentas) FROM entrgsacuenta"))
            Assert.Equal({"Señal"}, list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAFinishOptionStoresItsNameImageIdAndPositionsInTheEntityLine()
        Run("INSERT INTO LINEAS_DETALLE (id) VALUES (1);")
        ' The catalogue connection points at the main database, so whatever the click reads or
        ' writes lands in this test's file.
        AppData.gg_cnCatalogo = AppData.gg_cnLanneRix
        ' Set only around the click and cleared afterwards, so it does not leak into later tests.
        AppData.gg_ldElementos = New LineaDetalleElementos
        Dim entity As New panelAcabadoEntidad With {.m_id_linea_detalle_acabado = 1, .m_indice = 0}
        Dim finish As New PanelAcabado With {.Name = "opcion|0", .m_ide_opcion = 7, .m_posicion = 2, .m_posicion_opcion = 3}
        Find(Of Label)(finish, "lblTextoAcabado").Text = "Roble"
        Dim picture = Find(Of PictureBox)(finish, "PictureBox1")
        ' A real 2x2 image, so there is a picture to store as the thumbnail.
        picture.Image = New Drawing.Bitmap(2, 2)
        ' The quote window's designer cannot run here (README): the window is taken unbuilt and
        ' given the two finish panels its designer makes, the entity's and the options'.
        Dim window = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(nspaceLannerix.Lannerix.Lannerix))
        Dim entities As New FlowLayoutPanel, options As New FlowLayoutPanel With {.Tag = entity}
        entities.Controls.Add(entity)
        options.Controls.Add(finish)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' Both properties are non-public instance members. A renamed property gives Nothing and a
        ' null reference here.
        window.GetType().GetProperty("EntityFinishesPanel", flags).SetValue(window, entities)
        window.GetType().GetProperty("FinishesPanel", flags).SetValue(window, options)
        ' A click on the option's picture, the handler LoadOptionPanels joins to it.
        window.GetType().GetMethod("OnFinishPanelClick", flags).Invoke(window, {picture, EventArgs.Empty})
        AppData.gg_ldElementos = Nothing
        ' The expected values trace the setup: acabados takes the label text Roble, ide_acabado
        ' takes m_ide_opcion 7, es_default takes m_posicion 2, and orden takes m_posicion_opcion
        ' 3.
        Assert.Equal({"Roble", "7", "2", "3"}, {"acabados", "ide_acabado", "es_default", "orden"}.Select(Function(c) CStr(Scalar("SELECT " & c & " FROM LINEAS_DETALLE WHERE id=1"))))
        Assert.IsType(Of Byte())(Scalar("SELECT thumb FROM LINEAS_DETALLE WHERE id=1"))
    End Sub
End Class
