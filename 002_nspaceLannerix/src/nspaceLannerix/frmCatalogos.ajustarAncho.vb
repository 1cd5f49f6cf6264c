' Lets the user drag four panels with the mouse, resizes the info controls inside GalleryPanel to
' fit its width, and provides helpers for changing controls from other threads. Each drag uses a
' pair of flags: mouse-down sets the first flag, the first move while it is set records the grab
' point and sets the second flag, and later moves shift the panel by the distance from that point.
' Mouse-up clears both flags, so the next drag records a fresh grab point. Form resizes and
' splitter moves both call ajustarAncho. Each helper calls itself again through Invoke when it is
' called off the UI thread.
Namespace nspaceLannerix
    Partial Public Class frmCatalogos
        Inherits Form

        ''' <summary>
        ''' Moves FooterPanel only while _isDragging2 is set. The first move records the grab point,
        ''' and _isPanelDragging keeps that point fixed for the rest of the drag.
        ''' </summary>
        Private Sub OnPanelOneMouseMove(sender As Object, e As MouseEventArgs)

            If Not _isDragging2 Then
                Exit Sub
            End If

            If Not _isPanelDragging Then

                _isPanelDragging = True
                _dragStartX2 = e.X
                _dragStartY2 = e.Y
            End If

            ' The new location is the old location plus how far the cursor has moved from the grab
            ' point. For example, a grab at (10,5) with the panel at (100,50) and the cursor now
            ' at (14,7) gives (104,52).
            FooterPanel.Location = New Point(e.X + FooterPanel.Location.X - _dragStartX2, e.Y + FooterPanel.Location.Y - _dragStartY2)

        End Sub


        ''' <summary>
        ''' Arms dragging of BodyPanel. The grab point is recorded by the first move that follows,
        ''' not here.
        ''' </summary>
        Private Sub OnPanelTwoMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            _isHovering = True
        End Sub

        ''' <summary>
        ''' Clearing _isSelecting as well makes the next drag record a new grab point instead of
        ''' reusing this one.
        ''' </summary>
        Private Sub OnPanelTwoMouseUp(sender As Object, e As MouseEventArgs)
            _isHovering = False
            _isSelecting = False
        End Sub

        Private Sub OnPanelTwoMouseMove(sender As Object, e As MouseEventArgs)
            If _isHovering Then

                If Not _isSelecting Then

                    _isSelecting = True
                    _panelTwoGrabX = e.X
                    _panelTwoGrabY = e.Y
                End If

                ' Uses the same offset rule as FooterPanel: the location shifts by how far the
                ' cursor is from _panelTwoGrabX and _panelTwoGrabY.
                BodyPanel.Location = New Point(e.X + BodyPanel.Location.X - _panelTwoGrabX, e.Y + BodyPanel.Location.Y - _panelTwoGrabY)
            End If
        End Sub

        Private Sub OnPanelThreeMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            _isScrolling = True
        End Sub

        Private Sub OnPanelThreeMouseUp(sender As Object, e As MouseEventArgs)
            _isScrolling = False
            _isAnimating = False
        End Sub

        ''' <summary>
        ''' Drags ListPanel. _animationStep holds the grab point's X and _animationTarget holds its
        ''' Y, and _isAnimating shows that both are set.
        ''' </summary>
        Private Sub OnPanelThreeMouseMove(sender As Object, e As MouseEventArgs)
            If _isScrolling Then

                If Not _isAnimating Then

                    _isAnimating = True
                    _animationStep = e.X
                    _animationTarget = e.Y
                End If

                ListPanel.Location = New Point(e.X + ListPanel.Location.X - _animationStep, e.Y + ListPanel.Location.Y - _animationTarget)
            End If
        End Sub

        Private Sub OnPanelFourMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            _isValid = True
        End Sub

        Private Sub OnPanelFourMouseUp(sender As Object, e As MouseEventArgs)
            _isValid = False
            _isModified = False
        End Sub

        ''' <summary>
        ''' Drags FilterPanel. _pageIndex holds the grab point's X and _pageCount holds its Y, and
        ''' _isModified shows that both are set.
        ''' </summary>
        Private Sub OnPanelFourMouseMove(sender As Object, e As MouseEventArgs)
            If _isValid Then

                If Not _isModified Then

                    _isModified = True
                    _pageIndex = e.X
                    _pageCount = e.Y
                End If

                FilterPanel.Location = New Point(e.X + FilterPanel.Location.X - _pageIndex, e.Y + FilterPanel.Location.Y - _pageCount)
            End If
        End Sub

        ''' <summary>
        ''' Any form resize recomputes the widths of the gallery children.
        ''' </summary>
        Private Sub OnContainerResize(sender As Object, e As EventArgs) Handles Me.Resize
            ajustarAncho()
        End Sub

        ''' <summary>
        ''' Moving a splitter can change GalleryPanel's width, so the children are resized to match.
        ''' </summary>
        Private Sub OnSplitterMoved(ByVal sender As Object, e As SplitterEventArgs)
            ajustarAncho()
        End Sub

        ''' <summary>
        ''' Walks every child of GalleryPanel and chooses by its runtime type name, compared against
        ''' strings taken from lookup tables. Matching ucPanelInfoGrupo and ucPanelInfoElemento
        ''' controls are made 30 pixels narrower than GalleryPanel and redrawn, and other children
        ''' are left unchanged. Any failure is written to the log file with the method name and
        ''' exception text instead of being rethrown.
        ''' </summary>
        Public Sub ajustarAncho()

            Try
                Dim idForm As String

                For i As Integer = 0 To GalleryPanel.Controls.Count - 1

                    idForm = GalleryPanel.Controls(i).GetType.Name

                    Select Case idForm
                        Case App.Text.LookupTables2.GetString(741581727)

                            ' For example, a GalleryPanel 400 pixels wide makes this child 370
                            ' pixels wide.
                            DirectCast(GalleryPanel.Controls(i), ucPanelInfoGrupo).Width = GalleryPanel.Width - 30
                            DirectCast(GalleryPanel.Controls(i), ucPanelInfoGrupo).Refresh()

                        Case App.Text.Lexicon.GetString(741581407)

                            DirectCast(GalleryPanel.Controls(i), ucPanelInfoElemento).Width = GalleryPanel.Width - 30
                            DirectCast(GalleryPanel.Controls(i), ucPanelInfoElemento).Refresh()

                    End Select

                Next

            Catch ex As Exception
                DataLayer.DL_General.escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & Lookup.Delimiters.GetString(741581145) & ex.ToString())
            End Try

        End Sub

        ''' <summary>
        ''' Clears the panel on the UI thread. When called from another thread, Invoke runs this
        ''' method again on the form's thread and waits for it, and there InvokeRequired is false.
        ''' </summary>
        Public Sub flowLayoutPanel_Controls_Clear(flowLayoutPanel As FlowLayoutPanel)

            Try

                If (Me.InvokeRequired) Then

                    Dim c As New PanelClearHandler(AddressOf flowLayoutPanel_Controls_Clear)
                    Me.Invoke(c, New Object() {flowLayoutPanel})
                Else

                    Call flowLayoutPanel.Controls.Clear()
                End If


            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Adds the whole array in one AddRange call, marshalled to the UI thread the same way, and
        ''' any error is logged.
        ''' </summary>
        Public Sub flowLayoutPanel_addRange(flowLayoutPanel As FlowLayoutPanel, controles() As Object)

            Try

                If (Me.InvokeRequired) Then

                    Dim c As New PanelFillHandler(AddressOf flowLayoutPanel_addRange)
                    Me.Invoke(c, New Object() {flowLayoutPanel, controles})
                Else

                    Call flowLayoutPanel.Controls.AddRange(controles)
                End If


            Catch ex As Exception
                DataLayer.DL_General.escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & Lookup.Delimiters.GetString(741581145) & ex.ToString())
            End Try

        End Sub

        ''' <summary>
        ''' Adds a single control, marshalled to the UI thread in the same way, and any error is
        ''' logged.
        ''' </summary>
        Public Sub flowLayoutPanel_add(flowLayoutPanel As FlowLayoutPanel, control As Object)

            Try

                If (Me.InvokeRequired) Then

                    Dim c As New PanelAddHandler(AddressOf flowLayoutPanel_add)
                    Me.Invoke(c, New Object() {flowLayoutPanel, control})
                Else

                    Call flowLayoutPanel.Controls.Add(control)
                End If


            Catch ex As Exception
                DataLayer.DL_General.escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & Lookup.Delimiters.GetString(741581145) & ex.ToString())
            End Try

        End Sub

        ''' <summary>
        ''' Sets Visible on the UI thread, and any exception raised here is discarded.
        ''' </summary>
        Public Sub controlVisible(control As Control, valor As Boolean)

            Try

                If (Me.InvokeRequired) Then

                    Dim c As New ControlVisibleHandler(AddressOf controlVisible)
                    Me.Invoke(c, New Object() {control, valor})
                Else

                    control.Visible = valor
                End If


            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' ToolStripProgressBar is a ToolStripItem rather than a Control, so it needs its own
        ''' helper with its own delegate type.
        ''' </summary>
        Public Sub ToolStripProgressBarVisible(control As ToolStripProgressBar, valor As Boolean)

            Try

                If (Me.InvokeRequired) Then

                    Dim c As New ProgressBarStateHandler(AddressOf ToolStripProgressBarVisible)
                    Me.Invoke(c, New Object() {control, valor})
                Else

                    control.Visible = valor
                End If


            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Has the same effect as flowLayoutPanel_Controls_Clear but goes through the
        ''' PanelRefreshHandler delegate.
        ''' </summary>
        Public Sub FlowLayoutPanelControlsClear(control As FlowLayoutPanel)

            Try

                If (Me.InvokeRequired) Then

                    Dim c As New PanelRefreshHandler(AddressOf FlowLayoutPanelControlsClear)
                    Me.Invoke(c, New Object() {control})
                Else

                    Call control.Controls.Clear()
                End If


            Catch ex As Exception

            End Try

        End Sub


        ''' <summary>
        ''' Moves keyboard focus to GalleryPanel whenever the control wired to this handler is
        ''' entered.
        ''' </summary>
        Private Sub OnPanelEnter(sender As Object, e As EventArgs)

            GalleryPanel.Focus()

        End Sub

        ''' <summary>
        ''' Re-enables _refreshTimer after every scroll event. The Try block is empty, so the
        ''' Finally block always runs.
        ''' </summary>
        Private Sub OnScrollHandled(sender As Object, e As ScrollEventArgs)

            Try
            Catch ex As Exception
            Finally

                _refreshTimer.Enabled = True


            End Try

        End Sub

    End Class

End Namespace
