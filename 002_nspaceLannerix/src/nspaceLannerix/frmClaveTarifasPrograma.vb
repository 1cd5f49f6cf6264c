' Collects a four-part key typed into four text boxes, checks it against the platform name given
' to the constructor, and saves it. Every edit and key release revalidates the joined key and
' enables the accept button only while it passes; a key release that fills a box moves focus to
' the next box. On accept, the key is checked again, encrypted through a native function, written
' as value "k" under a registry subkey named by the platform, and reduced to a number stored in
' bin_deco for the catalogue row. Failures are written to the log file.
Imports DataLayer.DL_General
Imports App.Text.SharedState

Namespace nspaceLannerix
Public Class frmClaveTarifasPrograma

    ''' <summary>
    ''' Catalogue value bound as the WHERE parameter of the bin_deco update in aceptar.
    ''' </summary>
    Dim catalogo As String = String.Empty
    ''' <summary>
    ''' Platform name: validarClave reads its first, last and middle characters, and aceptar uses it
    ''' as the registry subkey name.
    ''' </summary>
    Dim plataforma As String = String.Empty
    ''' <summary>
    ''' Native function returning a pointer to an ANSI string, which aceptar converts with
    ''' PtrToStringAnsi.
    ''' </summary>
    Private Declare Function Encripta Lib "EncriptaLorrolio.dll" Alias "Encripta" (ByVal clave As String, ByVal texto As String) As IntPtr

    Public Sub New(ByVal p_catalogo As String, ByVal p_clave_deco As String)
        ' The caption is set before InitializeComponent, so any Text assignment in the designer
        ' code would replace it.
        Me.Text = traducir("Clave Tarifas Programa")

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        'Asociamos el catalogo para actualizar posteriormente en BD
        catalogo = p_catalogo
        'Nombre plataforma a la que pertenece la clave para poder validar los campos
        plataforma = p_clave_deco

    End Sub
    Private Sub frmAccesoDatos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.btnAceptar.Enabled = False
            ' RGB 204,204,204 marks the disabled state; LightGray is used when the key passes.
            Me.btnAceptar.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
            traducir(Me)
            txtCaja1.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        aceptar()
    End Sub

    ''' <summary>
    ''' Runs only from the accept button. It re-checks the key before any write, so nothing is
    ''' stored for an invalid key.
    ''' </summary>
    Private Sub aceptar()
        Dim clave_completa As String = String.Empty
        Dim clave_encriptada As String
        Dim rk As Microsoft.Win32.RegistryKey
        Dim dato As Object = Nothing
        clave_encriptada = String.Empty

        Try

            ' With five characters per box the joined key is 23 characters long: groups at indexes
            ' 0-4, 6-10, 12-16 and 18-22, with dashes at 5, 11 and 17.
            clave_completa = Me.txtCaja1.Text & "-" & Me.txtCaja2.Text & "-" & Me.txtCaja3.Text & "-" & Me.txtCaja4.Text
            If Not (validarClave(clave_completa)) Then
                Msg("La clave especificada es incorrecta", "Validar Clave Tarifas", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                Exit Sub
            End If

            Dim clave_cifrado As String = "<ENCRYPTION_KEY>"
            clave_encriptada = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(Encripta(clave_cifrado, clave_completa))

            ' OpenSubKey returns Nothing if the subkey does not exist, so SetValue then throws and
            ' the catch logs it without saving the database value.
            rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Lannerix\" & plataforma, True)
            rk.SetValue("k", clave_encriptada)

            ' The character at index 10 (last of the second group) minus 100; for example 'k'
            ' (107) gives "7" and '0' (48) gives "-52".
            Dim calculo As String = CStr(Asc(clave_completa.Substring(10, 1)) - 100)

            'Actualizamos en base de datos
            CurrentCommand = gg_cnLanneRix.CreateCommand
            ' calculo is always an integer string from the line above, while catalogo is bound as
            ' a positional parameter.
            CurrentCommand.CommandText = "UPDATE bin_deco SET clave_deco = " & calculo & " WHERE catalogo_origen = ?"
            CurrentCommand.Parameters.AddWithValue("?", catalogo)
            CurrentCommand.ExecuteNonQuery()

            Msg("La clave de tarifas personalizada ha sido correctamente guardada.", "Guardar Clave Tarifas", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
            Me.Close()

        Catch ex As Exception
            ' Logs the failing method name and the full exception text, and the form stays open.
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
        End Try
    End Sub

#Region "Cajas Texto"
    ''' <summary>
    ''' Each box's KeyUp revalidates and moves focus on once the box holds five non-blank
    ''' characters, so typing flows through the boxes.
    ''' </summary>
    Private Sub txtCaja1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCaja1.KeyUp
        Dim clave_completa As String = String.Empty

        Try

            ' Tab is skipped because its KeyUp arrives in the box that just received focus, which
            ' would otherwise push focus on again if that box is already full.
            If (e.KeyCode <> Keys.Tab) Then
                If Me.txtCaja1.Text.Trim.Length = 5 Then

                    clave_completa = Me.txtCaja1.Text & "-" & Me.txtCaja2.Text & "-" & Me.txtCaja3.Text & "-" & Me.txtCaja4.Text
                    If validarClave(clave_completa) Then
                        Me.btnAceptar.Enabled = True
                        Me.btnAceptar.BackColor = Color.LightGray
                    Else
                        Me.btnAceptar.Enabled = False
                        Me.btnAceptar.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
                    End If
                    txtCaja2.Focus()
                End If
            End If

        Catch ex As Exception
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
        End Try
    End Sub

    Private Sub txtCaja2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCaja2.KeyUp
        Dim clave_completa As String = String.Empty

        Try

            If (e.KeyCode <> Keys.Tab) Then
                If Me.txtCaja2.Text.Trim.Length = 5 Then
                    clave_completa = Me.txtCaja1.Text & "-" & Me.txtCaja2.Text & "-" & Me.txtCaja3.Text & "-" & Me.txtCaja4.Text
                    If validarClave(clave_completa) Then
                        Me.btnAceptar.Enabled = True
                        Me.btnAceptar.BackColor = Color.LightGray
                    Else
                        Me.btnAceptar.Enabled = False
                        Me.btnAceptar.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
                    End If
                    txtCaja3.Focus()
                End If
            End If

        Catch ex As Exception
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
        End Try
    End Sub

    Private Sub txtCaja3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCaja3.KeyUp
        Dim clave_completa As String = String.Empty

        Try

            If (e.KeyCode <> Keys.Tab) Then
                If Me.txtCaja3.Text.Trim.Length = 5 Then
                    clave_completa = Me.txtCaja1.Text & "-" & Me.txtCaja2.Text & "-" & Me.txtCaja3.Text & "-" & Me.txtCaja4.Text
                    If validarClave(clave_completa) Then
                        Me.btnAceptar.Enabled = True
                        Me.btnAceptar.BackColor = Color.LightGray
                    Else
                        Me.btnAceptar.Enabled = False
                        Me.btnAceptar.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
                    End If
                    txtCaja4.Focus()
                End If
            End If

        Catch ex As Exception
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
        End Try
    End Sub

    Private Sub txtCaja4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCaja4.KeyUp
        Dim clave_completa As String = String.Empty

        Try

            If (e.KeyCode <> Keys.Tab) Then
                If Me.txtCaja4.Text.Trim.Length = 5 Then
                    clave_completa = Me.txtCaja1.Text & "-" & Me.txtCaja2.Text & "-" & Me.txtCaja3.Text & "-" & Me.txtCaja4.Text
                    If validarClave(clave_completa) Then
                        Me.btnAceptar.Enabled = True
                        Me.btnAceptar.BackColor = Color.LightGray
                    Else
                        Me.btnAceptar.Enabled = False
                        Me.btnAceptar.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
                    End If
                    ' The last box hands focus to the accept button, so Enter or Space can
                    ' confirm.
                    Me.btnAceptar.Focus()
                End If
            End If

        Catch ex As Exception
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Covers edits that KeyUp misses, such as pasting or deleting, so the button state always
    ''' matches the current text.
    ''' </summary>
    Private Sub etiquetas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaja4.TextChanged, txtCaja3.TextChanged, txtCaja2.TextChanged, txtCaja1.TextChanged
        Dim clave_completa As String = String.Empty

        Try
            clave_completa = Me.txtCaja1.Text & "-" & Me.txtCaja2.Text & "-" & Me.txtCaja3.Text & "-" & Me.txtCaja4.Text
            If validarClave(clave_completa) Then
                Me.btnAceptar.Enabled = True
                Me.btnAceptar.BackColor = Color.LightGray
            Else
                Me.btnAceptar.Enabled = False
                Me.btnAceptar.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
            End If

        Catch ex As Exception
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
        End Try

    End Sub

    'Validamos la tarifa
    Private Function validarClave(ByVal valor As String) As Boolean
        ' Returns True only if every positional check passes. Each check compares one character of
        ' the joined key with the platform name or with another key character.
        Dim caracter As String = String.Empty
        Dim caracter2 As String = String.Empty

        Try

            ' Shorter input would make the fixed indexes below throw; this rejects it early.
            If valor.Trim.Length < 23 Then
                Return False
            End If

            'Buscamos la primera letra de replicación en la clave
            caracter = valor.Substring(13, 1).ToLower
            ' Index 13 is the second character of the third group and must equal the platform's
            ' first character, ignoring case.
            If Not (caracter = plataforma.Trim.ToLower.Substring(0, 1)) Then
                Return False
            End If


            'Buscamos la segunda letra de replicación en la clave
            caracter = valor.ToLower.Substring(8, 1)
            ' Index 8 is the third character of the second group and must equal the platform's
            ' last character, ignoring case.
            If Not (caracter = (plataforma.ToLower.Trim.Substring((plataforma.Trim.Length - 1), 1))) Then
                Return False
            End If

            'Comparamos con el caracter central de la plataforma
            caracter = valor.Substring(1, 1)
            ' The index is the trimmed length halved and rounded by CInt, which rounds halves to
            ' even. For "AB-CD", 5/2 = 2.5 rounds to 2, which is a dash, so index 3 ('C') is used.
            ' Unlike the checks above, this comparison is case-sensitive.
            If (plataforma.Substring(CInt((plataforma.Trim.Length / 2)), 1) = "-") Then
                caracter2 = plataforma.Substring(CInt((plataforma.Trim.Length / 2)) + 1, 1)
            Else
                caracter2 = plataforma.Substring(CInt((plataforma.Trim.Length / 2)), 1)
            End If
            If Not (caracter = caracter2) Then
                Return False
            End If

            caracter = valor.Substring(10, 1)
            caracter2 = valor.Substring(22, 1)
            ' The character at index 22 must have a code exactly 6 above the one at index 10; for
            ' example 'a' (97) pairs with 'g' (103).
            If (((Asc(caracter)) - 100) <> ((Asc(caracter2)) - 106)) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Dim linea As String = "FORMULARIO: " & ex.TargetSite.Name & " LINEA: " & ex.ToString
            escribirFicheroLog(linea)
            ' Any exception, such as a platform name too short for the Substring calls, is logged
            ' and the key is treated as invalid.
            Return False
        End Try
    End Function


End Class
End Namespace
