Imports System.Data.OleDb
Imports DataLayer
Imports nspaceLannerix.Lannerix

Namespace nspaceLannerix
''' <summary>
''' One row of a quote or order detail. Values live twice, in the public fields and in the text
''' boxes, and the Leave handlers reset both together when an entry is not numeric.
''' </summary>
Public Class LineaDetalleElementos

    'Propiedades de la línea de detalle del elemento. 
    'En HTML y PDF se mostrarán encabecerados de columnas y todas las propiedades
    Public id, codigo_fabricante, codigo_catalogo, id_catalogo As String
    Public nombre_catalogo, descripcion_catalogo As String
    Public ref, refDBF, res, res_original, res_especial, res_parametrico As String 'Referencia, refDBF = Referencia original del DBF, res = Referencia resultante obtenida del catalogo, su registro
    Public des, obs, alto, largo, fondo, origalto, origlargo, origfondo As String 'Descripcion, Des = descripcion de la referencia correspondiente a la propia descripcion_catalogo
    Public cantidad As String
    Public id_presupuesto, id_pedido, id_padre As String
    Public aca_pri, aca_asp, aca_comb, garderix As String ' Enlace con la tabla de acabados. Los tres primeros son códigos de la tabla de acabado_primario... y principal_id es el enlace con la tabla de acabados principales
    Public tipo, especial As String 'Si es material, elemento, especial, parámetro...
    Public especialAncho, especialAlto, especialFondo As Boolean
    Public ignora_incremento_especial As Boolean 'Si se ignora el incremento al precio por especiales, por ejemplo al mover el elemento sobre grupos de especiales...
    Public funcion_aux, funcion_calcula As String 'Esto no lo vamos a mostrar jamás...
    Public style As String
    Public punto As Double ' Punto: % de incremento por plus/dto/style.
    Public plus As String
    Public precio As Double
    Public dto, importe_punto As String ' Dto: % de descuento. Importe_punto: importe resultado de aplicar el punto al precio
    ''' <summary>
    ''' importe_especial and incremento_especial_moneda are both set to 0 whenever either surcharge
    ''' box is left holding text that is not a number.
    ''' </summary>
    Public importe_especial, incremento_especial_moneda, importe As Double 'importe_especial = Importe del incremento, filtrado por >, >=...   incremento_especial_moneda = Importe del incremnto, no filtrado.
    Public importe_neto As Double 'Importe = resultado de multiplicar coste por punto por cantidad menos dto...
    Public medicion, sim_x, sim_z, unidad, acabados, parametros, formula_medicion As String
    Public precio_grupo, importe_grupo, importe_neto_grupo As String 'Precio e importe para todo el grupo. En el caso de los grupos de proveedor (del Excel) + importe_neto_grupo
    Public precio_minimo, precio_maximo As String
    Public cortes, posiciones As String
    Public tabla_nombre_catalogo As Boolean 'True = leer la tabla de catálogos con el nombre_catalogo, False = leer la tabla de catálogos con el id_catalogo
    Public aplicar_tarifas As Boolean 'Si se aplica el cálculo de tarifas normal a la línea...
    Public compo As String 'Clasificación ABC
    Public orden_linea As Integer 'Posición de la línea
    Public decoentity As String = ""
    ''' <summary>
    ''' Declared without a type, so it holds an Object. The Leave handlers cast it to
    ''' Lannerix.Lannerix, which throws if it is still Nothing or holds another form.
    ''' </summary>
    Public frm_lannerix 'Formulario para acceder e invocar funciones sobre el mismo
    ''' <summary>
    ''' Read only in the Load handler, so it has to be set through New(True) before the control is
    ''' shown; changing it afterwards does not lock anything.
    ''' </summary>
    Dim solo_lectura As Boolean = False 'Recoge la solicitud de que el detalle del padre sea sólo de lectura. Se solicita en la función New(True) recibiendo el parámetro p_solo_lectura

    ''' <summary>
    ''' Every String field starts as "" rather than Nothing, so callers can trim or compare them
    ''' without a null check; Double fields such as precio, punto and the importes keep their
    ''' default of 0.
    ''' </summary>
    Public Sub New() 'Constructor sin argumentos
        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Inicialización de las variables declaradas
        id = ""
        codigo_fabricante = ""
        codigo_catalogo = ""
        id_catalogo = ""
        nombre_catalogo = ""
        descripcion_catalogo = ""
        ref = ""
        refDBF = ""
        res = "" 'Referencia, refDBF = Referencia original del DBF, res = Referencia resultante obtenida del catalogo, su registro
        res_original = ""
        res_especial = ""
        res_parametrico = ""
        des = ""
        obs = ""
        alto = ""
        largo = ""
        fondo = ""
        origalto = ""
        origlargo = ""
        origfondo = ""
        cantidad = ""
        id_presupuesto = "" 'Id de presupuesto...
        id_pedido = "" 'Id de pedido...
        id_padre = "" 'Id del elemento padre...
        aca_pri = "" 'Enlace con la tabla de acabados. aca_pri es el código de acabado primario
        aca_asp = "" 'aca_asp es el código del aspecto
        aca_comb = "" 'aca_comb Es el código de combinación de imágenes (e imagen)
        garderix = "" 'Código del acabado. El id_garderix del producto de Garderix.
        tipo = ""
        especial = ""
        especialAncho = False
        especialAlto = False
        especialFondo = False
        ignora_incremento_especial = False 'Si se ignora el incremento al precio por especiales, por ejemplo al mover el elemento sobre grupos de especiales...
        funcion_aux = ""
        funcion_calcula = ""
        style = ""
        plus = ""
        dto = ""
        importe_punto = "" 'Resultado del incremento del precio aplicado el punto...
        medicion = ""
        sim_x = ""
        sim_z = ""
        unidad = ""
        acabados = ""
        parametros = ""
        formula_medicion = ""
        precio_grupo = ""
        importe_grupo = ""
        importe_neto_grupo = ""
        precio_minimo = ""
        precio_maximo = ""
        cortes = ""
        posiciones = ""
        tabla_nombre_catalogo = True
        aplicar_tarifas = True
        compo = ""
        orden_linea = 0
    End Sub

    Public Sub New(ByVal p_solo_lectura As Boolean)

        'Lanzamos el new en versión sin datos
        Me.New()

        'Establecemos si esta instancia será del tipo solo_lectura o no
        solo_lectura = p_solo_lectura
    End Sub


    ''' <summary>
    ''' Both blocks below only lock fields and never unlock them. The amounts restriction leaves
    ''' ChkBorrar and the description boxes editable, while solo_lectura locks them as well.
    ''' </summary>
    Private Sub LineaDetalleElementos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ToolTip1.SetToolTip(BtnNoActualizar, DL_General.traducir("Desactivar actualización automática del precio según las tarifas establecidas, haciendo que en los cambios de medida o cantidad el precio no sea recalculado de forma automática"))

        'Si la variable solo_lectura es True: solo lectura, aquí se inhabilitarán todos los elementos
        If solo_lectura Then
            ChkBorrar.Enabled = False
            ChkEspecial.Enabled = False
            TxtLineaRef.ReadOnly = True
            TxtLineaRes.ReadOnly = True
            TxtLineaResEspecial.ReadOnly = True
            TxtLineaCantidad.ReadOnly = True
            TxtLineaPunto.ReadOnly = True
            TxtLineaDto.ReadOnly = True
            TxtLineaPrecio.ReadOnly = True
            TxtLineaIncrementoEspecial.ReadOnly = True
            TxtLineaImporte.ReadOnly = True
            TxtLineaImporteNeto.ReadOnly = True
        End If

        If gg_restriccion_modificar_importes Then
            ChkEspecial.Enabled = False
            TxtLineaCantidad.ReadOnly = True
            TxtLineaPunto.ReadOnly = True
            TxtLineaDto.ReadOnly = True
            TxtLineaPrecio.ReadOnly = True
            TxtLineaIncrementoEspecial.ReadOnly = True
            TxtLineaImporte.ReadOnly = True
            TxtLineaImporteNeto.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts digits and backspace only. Together with MaxLength 2 this keeps the quantity a whole
    ''' number from 0 to 99.
    ''' </summary>
    Private Sub TxtLineaCantidad_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaCantidad.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler and TxtLineaPrecio_KeyPress_1 are both attached to TxtLineaPrecio.KeyPress and
    ''' both set e.Handled, so any change to the accepted keys has to be made in both.
    ''' </summary>
    Private Sub TxtLineaPrecio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaPrecio.KeyPress
        Try
            If gg_soloEnteros Then
                If InStr("1234567890", e.KeyChar) = 0 And Not (e.KeyChar = ControlChars.Back) Then
                    e.Handled = True
                    Exit Sub
                End If
            Else
                ' Only the configured decimal separator is limited to one occurrence. The other
                ' character of "." and "," still passes the check further down.
                If e.KeyChar = gg_separadorDecimal And TxtLineaPrecio.Text.Contains(gg_separadorDecimal) Then
                    e.Handled = True
                    Exit Sub
                End If

                If e.KeyChar = "-" And TxtLineaPrecio.Text.Contains("-") Then
                    e.Handled = True
                    Exit Sub
                End If

                If InStr("1234567890.,-", e.KeyChar) = 0 And Not (e.KeyChar = ControlChars.Back) Then
                    e.Handled = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            DL_General.escribirFicheroLog("Capturada un error en " & ex.TargetSite.Name & vbNewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both "," and "." are accepted whatever the decimal separator is, and "-" is not, so no
    ''' negative discount can be typed.
    ''' </summary>
    Private Sub TxtLineaDto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaDto.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = ","c Or e.KeyChar = "."c) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLineaIncrementoEspecial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaIncrementoEspecial.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = ","c Or e.KeyChar = "."c Or e.KeyChar = "-"c) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLineaIncrementoEspecialMoneda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaIncrementoEspecialMoneda.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = ","c Or e.KeyChar = "."c Or e.KeyChar = "-"c) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLineaImportePunto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaImportePunto.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = ","c Or e.KeyChar = "."c) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLineaPrecio_KeyPress_1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLineaPrecio.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = ","c Or e.KeyChar = "."c Or e.KeyChar = "-"c) Then
            ' Se mantiene la decisión tomada por TxtLineaPrecio_KeyPress
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the discount empty stores "0", so later calculations always find a value. Text that
    ''' is not a number is not reset here.
    ''' </summary>
    Private Sub TxtLineaDto_Leave(sender As Object, e As System.EventArgs) Handles TxtLineaDto.Leave
        If TxtLineaDto.Text.Trim.Length = 0 Then
            TxtLineaDto.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Text that is not a number resets price, importe and importe_neto to 0 in both the boxes and
    ''' the fields, then asks the parent form to recalculate the line.
    ''' </summary>
    Private Sub TxtLineaPrecio_Leave(sender As Object, e As System.EventArgs) Handles TxtLineaPrecio.Leave
        If Not IsNumeric(TxtLineaPrecio.Text.Trim) Then
            ' The integer 0 is converted to the text "0".
            TxtLineaPrecio.Text = 0
            TxtLineaImporte.Text = 0
            TxtLineaImporteNeto.Text = 0
            precio = 0
            importe = 0
            importe_neto = 0
            DirectCast(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldElementos, True, False, False, False, False)
        Else
            If TxtLineaIncrementoEspecial.Text.Trim.Length = 1 And TxtLineaIncrementoEspecial.Text.Trim = "-" Then
                TxtLineaIncrementoEspecial.Text = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text that is not a number marks the surcharge as "SP" in both surcharge boxes and zeroes
    ''' both surcharge amounts before recalculating.
    ''' </summary>
    Private Sub TxtLineaIncrementoEspecial_Leave(sender As Object, e As System.EventArgs) Handles TxtLineaIncrementoEspecial.Leave
        If Not IsNumeric(TxtLineaIncrementoEspecial.Text) Then
            TxtLineaIncrementoEspecialMoneda.Text = "SP"
            TxtLineaIncrementoEspecial.Text = "SP"
            importe_especial = 0
            incremento_especial_moneda = 0
            ' Same call as in the price handler, except that the fourth argument is True.
            DirectCast(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldElementos, True, False, True, False, False)
        Else
            If TxtLineaIncrementoEspecial.Text.Trim.Length = 1 And TxtLineaIncrementoEspecial.Text.Trim = "-" Then
                TxtLineaIncrementoEspecial.Text = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the percentage handler, this one puts "SP" only in the money box and sets the
    ''' percentage box to "0".
    ''' </summary>
    Private Sub TxtLineaIncrementoEspecialMoneda_Leave(sender As Object, e As System.EventArgs) Handles TxtLineaIncrementoEspecialMoneda.Leave
        If Not IsNumeric(TxtLineaIncrementoEspecialMoneda.Text) Then
            TxtLineaIncrementoEspecialMoneda.Text = "SP"
            TxtLineaIncrementoEspecial.Text = "0"
            importe_especial = 0
            incremento_especial_moneda = 0
            DirectCast(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldElementos, True, False, True, False, False)
        Else
            If TxtLineaIncrementoEspecialMoneda.Text.Trim.Length = 1 And TxtLineaIncrementoEspecialMoneda.Text.Trim = "-" Then
                TxtLineaIncrementoEspecialMoneda.Text = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The box shows "S/P" but the field stores "N.C.". importe_punto is a String, so any code that
    ''' parses it has to allow for that marker.
    ''' </summary>
    Private Sub TxtLineaImportePunto_Leave(sender As Object, e As System.EventArgs) Handles TxtLineaImportePunto.Leave
        If Not IsNumeric(TxtLineaImportePunto.Text) Then
            TxtLineaImportePunto.Text = "S/P"
            importe_punto = "N.C."
            DirectCast(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldElementos, True, False, True, False, False)
        End If
    End Sub

    Friend ReadOnly Property txtPunto As TextBox
        Get
            Return TxtLineaPunto
        End Get
    End Property

    Friend ReadOnly Property txtPrecio As TextBox
        Get
            Return TxtLineaPrecio
        End Get
    End Property

    Friend ReadOnly Property txtPvp As TextBox
        Get
            Return TxtLineaImportePunto
        End Get
    End Property

    Friend ReadOnly Property txtImporte As TextBox
        Get
            Return TxtLineaImporte
        End Get
    End Property

    Friend ReadOnly Property txtImporteNeto As TextBox
        Get
            Return TxtLineaImporteNeto
        End Get
    End Property

    Friend ReadOnly Property txtImporteEspecial As TextBox
        Get
            Return TxtLineaIncrementoEspecialMoneda
        End Get
    End Property

    Friend ReadOnly Property txtIncrementoEspecial As TextBox
        Get
            Return TxtLineaIncrementoEspecial
        End Get
    End Property

    Friend ReadOnly Property txtDescripcion As TextBox
        Get
            Return TxtLineaRes
        End Get
    End Property

    ' Labels the quote window's price trace writes to; no layout places them.
    Friend punto_lbl As New Label
    Friend precio_descuentos_lbl As New Label
    Friend precio_con_incremento_lbl As New Label
    Friend lbimporte As New Label
    Friend lbPrecio As New Label
    Friend importe_lbl As New Label
    Friend importe_con_desc_lbl As New Label

End Class
End Namespace
