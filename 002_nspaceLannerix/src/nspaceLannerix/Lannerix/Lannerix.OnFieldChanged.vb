' Handles a text box's change event on the form by finding the detail line that the edited box
' belongs to and saving that line. It branches on the type name of the box's parent. When the
' parent is one of the two panels, the line is the row in LayoutGrid at index g_idFilaMarcada;
' when the parent is a detail line, that line is used directly. Elements and groups lines are
' first stored in AppGlobals.AppData.gg_ldElementos or gg_ldGrupos, which is shared state, while
' elements-groups lines go in a local. Every save calls SaveLineChanges with the same flags, and
' any exception is written to the log file instead of being raised.
Namespace nspaceLannerix.Lannerix

    Partial Public Class Lannerix
        Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#Region "propiedades elementos"
        'Para saber cual es el id de la fila marcada(que es la de los grupos)

        'Empleado para controlar que el contenido del campo ha cambiado

        'Empleado para controlar que el contenido de un campo ha cambiado
#End Region

#End Region

#Region "cambio"

        ''' <summary>
        ''' p_sender must be a TextBox: the DirectCast below throws for any other control, and that
        ''' error is only logged, so nothing is saved.
        ''' </summary>
        Friend Sub OnFieldChanged(ByVal p_sender As System.Object, ByVal p_e As System.EventArgs)

            Const PROC_NAME As String = gc_CONTROL_CAMBIO_CONTENIDO
            Dim ldElementosGrupos As LineaDetalleElementosGrupos = Nothing

            Try
                ' Cases compare the runtime type Name of the parent as a string against constants,
                ' so a parent of any other type matches no case and the event does nothing.
                Select Case DirectCast(p_sender, System.Windows.Forms.TextBox).Parent.GetType.Name
                    Case gc_CTL_PANEL_ELEMENTOS

                        ' The type of the marked row, not the edited box, decides whether the row
                        ' is cast and saved as an elements line or a groups line.
                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType.Name
                            Case gc_CTL_LINEADETALLEELEMENTOS
                                'Cargar gg_ldElementos
                                AppGlobals.AppData.gg_ldElementos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementos)

                                SaveLineChanges(AppGlobals.AppData.gg_ldElementos, False, True, True, True, False)
                            Case gc_CTL_LINEADETALLEGRUPOS
                                AppGlobals.AppData.gg_ldGrupos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos)

                                SaveLineChanges(AppGlobals.AppData.gg_ldGrupos, False, True, True, True, False)
                        End Select

                    Case gc_CTL_PANEL_ELEMENTOSGRUPOS
                        If Not IsNothing(LayoutGrid.Controls(g_idFilaMarcada)) Then
                            ' In the elements-groups panel the marked row may be an
                            ' elements-groups line or a groups line; any other row type is
                            ' ignored.
                            Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType.Name
                                Case gc_CTL_LINEADETALLEELEMENTOSGRUPOS
                                    'Cargar ldElementosGrupos
                                    ldElementosGrupos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementosGrupos)

                                    SaveLineChanges(ldElementosGrupos, False, True, True, True, False)

                                Case gc_CTL_LINEADETALLEGRUPOS
                                    'Cargar gg_ldGrupos
                                    AppGlobals.AppData.gg_ldGrupos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos)

                                    SaveLineChanges(AppGlobals.AppData.gg_ldGrupos, False, True, True, True, False)

                            End Select
                            Exit Sub
                        End If

                    ' Here the box sits directly on an elements line, so its parent is the line to
                    ' save.
                    Case gc_CTL_LINEADETALLEELEMENTOS
                        'Cargar gg_ldElementos
                        AppGlobals.AppData.gg_ldElementos = DirectCast(DirectCast(p_sender, System.Windows.Forms.TextBox).Parent, LineaDetalleElementos)

                        ' The check uses the exact type Name, so a control derived from TextBox
                        ' gets a different name and skips the save.
                        Select Case p_sender.GetType.Name
                            Case gc_CTL_TEXTBOX
                                ' Saves only when the text differs from _clickedBoxText, so an
                                ' unchanged field writes nothing.
                                If (_clickedBoxText <> DirectCast(p_sender, System.Windows.Forms.TextBox).Text) Then
                                    ' Editing the supplier number, supplier code or rate
                                    ' description box raises _isLoading before the save, so
                                    ' SaveLineChanges runs with that flag set.
                                    If (DirectCast(p_sender, System.Windows.Forms.TextBox).Name = gc_LDE_TXTNUMPROVEEDOR Or _
                                    DirectCast(p_sender, System.Windows.Forms.TextBox).Name = gc_LDE_TXTCODPROVEDOR Or _
                                    DirectCast(p_sender, System.Windows.Forms.TextBox).Name = gc_LDE_TXTDESCRIPCIONTARIFA) Then
                                        _isLoading = True
                                    End If
                                    SaveLineChanges(AppGlobals.AppData.gg_ldElementos, False, True, True, True, False)
                                End If
                        End Select
                    Case gc_CTL_LINEADETALLEGRUPOS
                        'Cargar gg_ldGrupos
                        AppGlobals.AppData.gg_ldGrupos = DirectCast(DirectCast(p_sender, System.Windows.Forms.TextBox).Parent, LineaDetalleGrupos)

                        Select Case p_sender.GetType.Name
                            Case gc_CTL_TEXTBOX
                                ' Same unchanged-text check as for elements lines, but no box
                                ' raises _isLoading here.
                                If (_clickedBoxText <> DirectCast(p_sender, System.Windows.Forms.TextBox).Text) Then
                                    SaveLineChanges(AppGlobals.AppData.gg_ldGrupos, False, True, True, True, False)
                                End If
                        End Select

                    ' Unlike the other two line cases, there is no _clickedBoxText comparison, so
                    ' each change event saves the line.
                    Case gc_CTL_LINEADETALLEELEMENTOSGRUPOS
                        ldElementosGrupos = DirectCast(DirectCast(p_sender, System.Windows.Forms.TextBox).Parent, LineaDetalleElementosGrupos)
                        SaveLineChanges(ldElementosGrupos, False, True, True, True, False)
                End Select
            Catch ex As Exception
                ' The log entry joins PROC_NAME, the failing method's name and the full exception
                ' text.
                DataLayer.DL_General.escribirFicheroLog(PROC_NAME & "." & ex.TargetSite.Name & " - " & ex.ToString)
            End Try
        End Sub

#End Region

    End Class

End Namespace
