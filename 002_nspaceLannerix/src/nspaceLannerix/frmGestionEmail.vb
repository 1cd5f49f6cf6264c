' Shows the email log entries of one order in a list view. On load the form translates its
' controls, then cargarEmails queries the log table by g_id_pedido over the shared connection and
' turns each row into an item with date, email and ricambio columns.
Namespace nspaceLannerix
Public Class frmGestionEmail
    ''' <summary>
    ''' Read at load time, so set it before showing the form; otherwise the query runs with -1.
    ''' </summary>
    Public g_id_pedido As Integer = -1
    Public g_ref_pedido As String = ""

    ' ========================================================================== '
    ' DATA                                                                       '
    ' ========================================================================== '
    Private dSet As Data.DataSet


    Private Sub frmGestionEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataLayer.DL_General.traducir(Me)
        Me.Text = DataLayer.DL_General.traducir("Gestión Emails")
        ToolTip1.SetToolTip(btnSalir, DataLayer.DL_General.traducir("Salir de esta pantalla"))
        cargarEmails()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub cargarEmails()
        Try
            Dim dRow As Data.DataRow
            Dim lvwItem As ListViewItem

            dSet = New Data.DataSet

            ' The adapter is stored in shared global state, so this overwrites any adapter other
            ' code left there.
            Global.AppGlobals.SharedState.gg_ad = New Data.OleDb.OleDbDataAdapter("SELECT * FROM tbl_log_email_pedido WHERE ref_pedido=?", Global.AppGlobals.SharedState.gg_cnLanneRix)
            ' OleDb binds parameters by position to each ?, so this name is not matched against
            ' the query.
            Global.AppGlobals.SharedState.gg_ad.SelectCommand.Parameters.AddWithValue("@ref_pedido", g_id_pedido)
            Global.AppGlobals.SharedState.gg_ad.Fill(dSet, "tbl_log_email_pedido")

            ' Clearing first stops a repeat load from duplicating items.
            lstEmails.Items.Clear()
            For Each dRow In dSet.Tables("tbl_log_email_pedido").Rows
                lvwItem = New ListViewItem

                ' DBNull becomes empty text so every item keeps all three columns in order.
                If dRow("fecha") Is DBNull.Value Then
                    lvwItem.Text = ""
                Else
                    lvwItem.Text = CStr(dRow("fecha"))
                End If

                If dRow("email") Is DBNull.Value Then
                    lvwItem.SubItems.Add("")
                Else
                    lvwItem.SubItems.Add(CStr(dRow("email")))
                End If

                If dRow("ricambio") Is DBNull.Value Then
                    lvwItem.SubItems.Add("")
                Else
                    lvwItem.SubItems.Add(CStr(dRow("ricambio")))
                End If

                lstEmails.Items.Add(lvwItem)
            Next

            ' A query with no rows leaves the list empty and selects nothing.
            If lstEmails.Items.Count > 0 Then
                lstEmails.Items(0).Selected = True
            End If

        Catch ex As Exception
            ' Errors are logged and shown, since the list may stay empty or partly filled.
            DataLayer.DL_General.escribirFicheroLog("Error " + ex.TargetSite.Name + ": " + ex.ToString())
            MessageBox.Show(DataLayer.DL_General.traducir("Error al cargar los emails"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
End Namespace
