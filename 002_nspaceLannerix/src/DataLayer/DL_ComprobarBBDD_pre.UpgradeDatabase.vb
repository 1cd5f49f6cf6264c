' Brings an Access (Jet SQL) database up to the layout the data layer expects, mostly by adding
' columns that are missing, each guarded by DL_UtilBBDD.comprobarColumnasBBDD so a database that
' is already upgraded is left alone. Every step sits in its own Try, so a failed step passes its
' error text to crearFicheroBBDDActualizada and the following steps still run. All statements go
' through SharedState.CurrentCommand on the connection passed in, which is opened only when found
' closed and is never closed here. Besides the column additions, it can empty CAT_TIPOSMARCAS,
' rewrites TIPOS_ANOMALIAS.DestpAI on every call, and runs a pass over DECODORES rows that blanks
' REFERENCIAS.[IDEC-REF] values.
Imports System.Data.OleDb
Imports App.Text

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' The connection may arrive open or closed. The steps run strictly top to bottom, and later
    ''' steps rely on earlier ones: the DestpAI update needs the DestpAI column added first. The
    ''' connection is left open for the caller to close.
    ''' </summary>
    Private Shared Sub UpgradeDatabase(cnLanneRix As OleDbConnection)
        ' Reused by every ALTER step, so it only ever holds the statement of the most recent step
        ' that reached its assignment.
        Dim elt_sql As String = ""

        Try
            ' A False result is read as "column absent", and only then is the ALTER run; on later
            ' calls the check is True and the step does nothing, which keeps Jet from rejecting a
            ' duplicate column.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TIENDAS", "LOGO") = False Then
                Dim falloProg As String = ""
                ' crearFicheroBBDDActualizada is called with empty text just before the change is
                ' attempted; the Catch below calls it again with the exception text, so a failed
                ' step reaches it twice.
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TIENDAS ADD COLUMN LOGO LONGBINARY"
                ' The command is kept in shared state rather than a local, so after this method
                ' returns, SharedState.CurrentCommand holds the last statement run here, and each
                ' step replaces the previous command.
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                ' Opening only when Closed lets the first step that actually needs the database
                ' open it; once open, the later steps skip this and reuse the same connection.
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' Any failure in this step, from the check, the open or the ALTER, ends up here and is
            ' recorded. Execution then moves on to the next step rather than stopping the upgrade.
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear DECODORES.LOGO " + ex.ToString)
        End Try

        Try
            ' TIPOSMARCAS gets its new columns in separate steps (DES_T_M here, NOM_T_M_BUSQUEDAS
            ' and id_fila_m_tl later). Each column is checked on its own, so an existing one never
            ' blocks the addition of another.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TIPOSMARCAS", "DES_T_M") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TIPOSMARCAS ADD COLUMN DES_T_M VARCHAR(50)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear TIPOSMARCAS.DES_T_M " + ex.ToString)
        End Try

        Try
            ' LONG is Jet's 32-bit integer type, used here and in the other ID-style columns
            ' below.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "REFERENCIAS", "ID_MODELO") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE REFERENCIAS ADD COLUMN ID_MODELO LONG"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear REFERENCIAS.ID_MODELO " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "CAT_DES_T_M", "ID_FILA_TL_TM") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE CAT_DES_T_M ADD COLUMN ID_FILA_TL_TM LONG"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear CAT_DES_T_M.ID_FILA_TL_TM " + ex.ToString)
        End Try

        Try
            ' NOM_TDA_BUSQUEDA is added as a plain column. Nothing in this method fills existing
            ' rows, so they hold NULL until other code writes them.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TODAS_TIENDAS", "NOM_TDA_BUSQUEDA") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TODAS_TIENDAS ADD COLUMN NOM_TDA_BUSQUEDA VARCHAR(80)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear TODAS_TIENDAS.NOM_TDA_BUSQUEDA " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TIPOSMARCAS", "NOM_T_M_BUSQUEDAS") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TIPOSMARCAS ADD COLUMN NOM_T_M_BUSQUEDAS VARCHAR(120)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear TIPOSMARCAS.NOM_T_M_BUSQUEDAS " + ex.ToString)
        End Try

        Try
            ' LONGTEXT creates a memo column, which is not bound by the 255-character limit of the
            ' VARCHAR columns elsewhere.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "DECODORES", "TX_COM_SAT") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE DECODORES ADD COLUMN TX_COM_SAT LONGTEXT"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear DECODORES.TX_COM_SAT " + ex.ToString)
        End Try

        Try
            ' This step removes data instead of adding a column. Whenever CAT_TIPOSMARCAS lacks
            ' COD_T_M, all its rows are deleted with Access's DELETE * syntax. No statement here
            ' adds COD_T_M, so the table is emptied on every call for as long as that column stays
            ' absent.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "CAT_TIPOSMARCAS", "COD_T_M") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "DELETE * FROM CAT_TIPOSMARCAS"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al borrar CAT_DES_T_M 1 " + ex.ToString)
        End Try

        Try
            ' DOUBLE gives an 8-byte floating-point column. IMP_REC_P on DECODORES below uses the
            ' same type.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "REFERENCIAS", "PRESUPUESTO") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE REFERENCIAS ADD COLUMN PRESUPUESTO DOUBLE"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear REFERENCIAS.PRESUPUESTO " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "CAT_ESTAD_REP", "COD_EST_R") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE CAT_ESTAD_REP ADD COLUMN COD_EST_R VARCHAR(20)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear CAT_ESTAD_REP.COD_EST_R " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "DECODORES", "DAT_REC_P") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE DECODORES ADD COLUMN DAT_REC_P VARCHAR(40)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear DECODORES.DAT_REC_P " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "DECODORES", "IMP_REC_P") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE DECODORES ADD COLUMN IMP_REC_P DOUBLE"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear DECODORES.IMP_REC_P " + ex.ToString)
        End Try

        Try
            ' BIT creates a Yes/No column in Jet.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "PRECIO_COM_GEN", "ORDEN") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE PRECIO_COM_GEN ADD COLUMN ORDEN BIT"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear PRECIO_COM_GEN.ORDEN " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "PRECIO_COM_GEN", "COD_COM_PROV1") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE PRECIO_COM_GEN ADD COLUMN COD_COM_PROV1 VARCHAR(50)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear PRECIO_COM_GEN.COD_COM_PROV1 " + ex.ToString)
        End Try

        Try
            ' The check and the ALTER use the same lower-case spelling for the column name, so
            ' both refer to one column.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "REFERENCIAS", "ref_codcom") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE REFERENCIAS ADD COLUMN ref_codcom VARCHAR(20)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear REFERENCIAS.ref_codcom " + ex.ToString)
        End Try

        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TIPOSMARCAS", "id_fila_m_tl") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TIPOSMARCAS ADD COLUMN id_fila_m_tl LONG"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear TIPOSMARCAS.id_fila_m_tl " + ex.ToString)
        End Try

        Try
            ' This runs after the possible DELETE on CAT_TIPOSMARCAS above, so when the table was
            ' just emptied, the column is added to a table with no rows.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "CAT_TIPOSMARCAS", "TARIFA_MODELO") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE CAT_TIPOSMARCAS ADD COLUMN TARIFA_MODELO LONG"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear CAT_TIPOSMARCAS.TARIFA_MODELO " + ex.ToString)
        End Try

        Try
            ' This step has to come before the unconditional UPDATE that follows, which writes
            ' into DestpAI. If this ALTER fails, that UPDATE fails as well and is caught on its
            ' own.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TIPOS_ANOMALIAS", "DestpAI") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TIPOS_ANOMALIAS ADD COLUMN DestpAI VARCHAR(4)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear TIPOS_ANOMALIAS.DestpAI " + ex.ToString)
        End Try

        Try
            ' Unlike the other steps, this one has no column check and runs on every call. It
            ' passes the SQL text itself to crearFicheroBBDDActualizada before running it.
            ' Example: a row whose Dest_tp_ai is 42 gets DestpAI = '042'. A second run writes the
            ' same value again, so repeating the step leaves the data unchanged.
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("UPDATE TIPOS_ANOMALIAS SET TIPOS_ANOMALIAS.DestpAI = '042' WHERE TIPOS_ANOMALIAS.Dest_tp_ai =42; ")
            SharedState.CurrentCommand = cnLanneRix.CreateCommand
            SharedState.CurrentCommand.CommandText = "UPDATE TIPOS_ANOMALIAS SET TIPOS_ANOMALIAS.DestpAI = '042' WHERE TIPOS_ANOMALIAS.Dest_tp_ai =42;"
            If cnLanneRix.State = ConnectionState.Closed Then
                cnLanneRix.Open()
            End If
            ' Dest_tp_ai is not added anywhere in this method, so this update depends on that
            ' column already existing in the database.
            SharedState.CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al borrar CESTA_MOVILES 1 " + ex.ToString)
        End Try

        Try
            ' COD_TIPO_AI is added after the DestpAI update, so the order of these two steps does
            ' not matter to each other.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TIPOS_ANOMALIAS", "COD_TIPO_AI") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TIPOS_ANOMALIAS ADD COLUMN COD_TIPO_AI VARCHAR(9)"

                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear TIPOS_ANOMALIAS.COD_TIPO_AI " + ex.ToString)
        End Try


        ' These locals serve only the DECODORES/REFERENCIAS pass below. da_cm is created once
        ' there and then reused for every query in that pass.
        Dim da_cm As OleDbDataAdapter
        Dim ds1, ds2 As DataSet
        Dim dr1, dr2 As DataRow, drs() As DataRow

        Try
            ' Unlike the other ALTER steps, this one shares its Try with the whole pass that
            ' follows. If adding NUM_TLF_FILT_CHAR throws, the pass is skipped, and an exception
            ' inside the pass is reported under the same message.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "TLF_TIEMPO", "NUM_TLF_FILT_CHAR") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE TLF_TIEMPO ADD COLUMN NUM_TLF_FILT_CHAR TEXT(24)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If

            ' ds1 receives two tables from the two Fill calls below. Both are loaded before the
            ' loop starts.
            ds1 = New DataSet

            ' The filter keeps only DECODORES rows whose IM-SERIE is not NULL, not empty and not
            ' 'N/A'. The square brackets are needed because the column names contain a hyphen.
            da_cm = New OleDbDataAdapter("SELECT * FROM DECODORES WHERE DECODORES.[IM-SERIE] IS NOT NULL AND DECODORES.[IM-SERIE] <> '' AND DECODORES.[IM-SERIE] <> 'N/A'", SharedState.gg_cnLanneRix)
            da_cm.Fill(ds1, "DECODORES")

            ' The same adapter is reused by swapping its select text, so every Fill below goes
            ' through SharedState.gg_cnLanneRix. DataAdapter.Fill opens that connection if it is
            ' closed and returns it to its earlier state.
            da_cm.SelectCommand.CommandText = "SELECT * FROM GRUPO_QUITAR_ESPACIO"
            ' GRUPO_QUITAR_ESPACIO is loaded into ds1 next to DECODORES. The loop below reads only
            ' the DECODORES table.
            da_cm.Fill(ds1, "GRUPO_QUITAR_ESPACIO")
            ' Tables!DECODORES is VB shorthand for Tables("DECODORES"). The loop walks the rows
            ' loaded by the first Fill, not the live table, so updates made inside the loop do not
            ' change the rows it visits.
            For Each dr1 In ds1.Tables!DECODORES.Rows
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                ' The row value is joined straight into the SQL text, so what ends up in the
                ' statement is whatever text that item holds.
                SharedState.CurrentCommand.CommandText = "UPDATE REFERENCIAS SET REFERENCIAS.[IDEC-REF] = '' WHERE REFERENCIAS.[IDEC-REF] = " & dr1.Item("")
                ' No open check comes before this call, so it relies on cnLanneRix having been
                ' left open by an earlier step. If the connection is closed, the call throws and
                ' the Catch at the end abandons the rest of the pass.
                SharedState.CurrentCommand.ExecuteNonQuery()
                Dim dre As DataRow
                ' DataTable.Select filters the DECODORES rows already held in ds1 in memory. It
                ' sends no query to the database.
                For Each dre In ds1.Tables!DECODORES.Select("DECODORES.[IM-SERIE] = " & dr1.Item(""))
                    ' Rows whose item equals SharedState.gg_refLineaTexto are skipped, and no
                    ' update is made for them.
                    If dre.Item("") = SharedState.gg_refLineaTexto Then
                        Continue For
                    End If
                    ' A new DataSet is created on each inner pass because Fill into an existing
                    ' table would add rows to the ones already there. This way ds2's DECODORES
                    ' table holds only the rows of this query.
                    ds2 = New DataSet
                    ' The shared adapter's select text is replaced on each inner pass. After the
                    ' loop it no longer holds the IM-SERIE query from the first Fill.
                    da_cm.SelectCommand.CommandText = "SELECT DECODORES.[IDEC-REF], DECODORES.[IM-SERIE] FROM DECODORES WHERE DECODORES.[IDEC-REF] = " & dr1.Item("")
                    da_cm.Fill(ds2, "DECODORES")
                    ' This uses the two-argument Select overload, a filter expression followed by
                    ' a sort expression, and runs over the rows just loaded into ds2.
                    drs = ds2.Tables!DECODORES.Select("REFERENCIAS.[IDEC-REF] = " & dr1.Item("") & "" & dre.Item("") & "" & dre.Item("") & "", "")
                    ' Because of the Exit For below, this loop runs its body at most once. dr2 is
                    ' then drs(0), and when drs is empty no update is issued.
                    For Each dr2 In drs
                        SharedState.CurrentCommand = cnLanneRix.CreateCommand
                        ' The update is built from dre and the first matching row drs(0). At most
                        ' one such statement runs for each dre that is not skipped.
                        SharedState.CurrentCommand.CommandText = "UPDATE REFERENCIAS SET REFERENCIAS.[IDEC-REF] = '' WHERE REFERENCIAS.[IDEC-REF] <> " & dre.Item("") & "" & drs(0).Item("")
                        ' This is the only open check inside the pass. It guards the inner
                        ' updates, but not the outer update at the top of the loop.
                        If cnLanneRix.State = ConnectionState.Closed Then
                            cnLanneRix.Open()
                        End If
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        Exit For
                    Next
                Next

            Next
        Catch ex As Exception
            ' Reached from any point in the column addition or the pass. Work already committed by
            ' earlier UPDATE statements stays in place, because no transaction wraps the pass.
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo update de IDECREF segundo " + ex.ToString)
        End Try

        Try
            ' This last step runs even when the pass above failed, since it has its own Try.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "CAT_TIPOSMARCAS", "id_fila_M_TL") = False Then
                Dim falloProg As String = ""
                DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada(falloProg)
                ' control de fallos
                elt_sql = "ALTER TABLE CAT_TIPOSMARCAS ADD COLUMN id_fila_M_TL LONG"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = elt_sql
                If cnLanneRix.State = ConnectionState.Closed Then
                    cnLanneRix.Open()
                End If
                SharedState.CurrentCommand.ExecuteNonQuery()

            End If

        Catch ex As Exception
            ' The message names the table and column so a failure in this final step can be told
            ' apart from the TIPOSMARCAS.id_fila_m_tl step above.
            DL_ComprobarBBDD_pre.crearFicheroBBDDActualizada("fallo al crear CAT_TIPOSMARCAS.id_fila_M_TL " + ex.ToString)
        End Try

    End Sub

End Class
End Namespace
