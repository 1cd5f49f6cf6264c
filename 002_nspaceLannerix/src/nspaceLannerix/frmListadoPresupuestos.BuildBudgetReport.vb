' Builds a text report for one budget record and returns a value read from that record. It opens
' the shared OleDb connection if needed and runs one parameterized query filtered by the given
' identifier and the current user id. It then reads the first row of the result. For each nullable
' field it appends either the value in its surrounding text or a fallback text to _reportBox, then
' appends discount, net, tax and total figures computed from the row.
Option Explicit On      ' Las variables siempre deben ser declaradas.

Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

    Private Function BuildBudgetReport(ByVal identificador As String) As String

        Dim resultado As String

        ' Opening the connection, querying and reading the returned field all sit in this Try. An
        ' empty result (Rows(0)), a DBNull used in the arithmetic or a query error all end in the
        ' Catch, and any text already appended stays in _reportBox. The connection is opened here
        ' but never closed here.
        Try

            ' Establecemos la conexión con la base de datos 
            ' si es preciso.
            If AppGlobals.AppData.gg_cnLanneRix.State <> ConnectionState.Open Then AppGlobals.AppData.gg_cnLanneRix.Open()

            ' Each call appends to whatever _reportBox already holds rather than replacing it.
            _reportBox.Text = _reportBox.Text + AppGlobals.QueryTexts.Ⴍ(741582116)

            Dim adaptador As New OleDbDataAdapter(AppGlobals.CaptionTexts.Ⴍ(741581500) + "?" + AppStrings.MiscTexts.cbq(741582145) + "?", AppGlobals.AppData.gg_cnLanneRix)
            ' OleDb binds "?" placeholders by position, not by name, so these calls must keep the
            ' placeholder order: identifier first, then the user id as a string.
            adaptador.SelectCommand.Parameters.AddWithValue("?", identificador)
            adaptador.SelectCommand.Parameters.AddWithValue("?", CStr(AppGlobals.AppData.gg_id_usuario))

            ' Creamos el DataSet Que almacenará los datos de la consulta.
            Dim dsPresupuesto As New DataSet()

            ' Rellenamos el DataSet con el resultado de la consulta.
            adaptador.Fill(dsPresupuesto, AppStrings.ConfigTexts.Ⴍ(741581756))

            ' Tratamos los datos del registro.
            Dim registro As DataRow = dsPresupuesto.Tables(AppGlobals.QueryTexts.Ⴍ(741581407)).Rows(0)
            Dim dblDescuento As Double
            Dim dblImpuesto As Double
            Dim dblCoste As Double
            Dim dblTotal As Double
            Dim dblNeto As Double

            ' Referencia de presupuesto
            If Not registro(AppStrings.SqlTexts.Ⴍ(741581490)) Is DBNull.Value Then
                _reportBox.Text = _reportBox.Text + AppGlobals.MessageTexts.Ⴍ(741581496) + AppGlobals.MessageTexts.Ⴍ(741581496) + AppGlobals.MessageTexts.Ⴍ(741581497) & registro(AppGlobals.ErrorTexts.Ⴍ(741582100)) & AppStrings.SqlTexts.Ⴍ(741581491) & AppStrings.SqlTexts.Ⴍ(741581215)
            Else
                _reportBox.Text = _reportBox.Text + AppStrings.ConfigTexts.Ⴍ(741582200)
            End If

            ' fecha
            If Not registro(AppGlobals.ErrorTexts.Ⴍ(741581583)) Is DBNull.Value Then
                ' Two fields are joined with a separator before Trim, so Trim applies to the
                ' combined text.
                _reportBox.Text = _reportBox.Text + AppStrings.ConfigTexts.Ⴍ(741582201) + CStr(registro(AppGlobals.ErrorTexts.Ⴍ(741581583)) & AppGlobals.ErrorTexts.Ⴍ(741581186) & registro(AppGlobals.TitleTexts.Ⴍ(741581650))).Trim() + AppGlobals.LabelTexts.Ⴍ(741582199)
            Else
                _reportBox.Text = _reportBox.Text + AppGlobals.ErrorTexts.Ⴍ(741582099)
            End If

            ' cliente
            If Not registro(AppGlobals.LabelTexts.Ⴍ(741582197)) Is DBNull.Value Then
                _reportBox.Text = _reportBox.Text + AppGlobals.ErrorTexts.Ⴍ(741582096) + AppGlobals.ErrorTexts.Ⴍ(741582096) + AppGlobals.ErrorTexts.Ⴍ(741582097) & registro(AppGlobals.TitleTexts.Ⴍ(741581470)) & AppGlobals.LabelTexts.Ⴍ(741582194) & AppGlobals.LabelTexts.Ⴍ(741581012)
            Else
                _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.Ⴍ(741582157)
            End If

            _reportBox.Text = _reportBox.Text + AppGlobals.CaptionTexts.Ⴍ(741581496)
            _reportBox.Text = _reportBox.Text + AppGlobals.MessageTexts.Ⴍ(741581488)

            dblCoste = 0
            dblCoste = System.Math.Round(dblCoste, 2)
            ' Discount is coste * 100 divided by the amount field, as a percentage: coste 0 and
            ' amount 200 give 0.
            dblDescuento = CDbl(dblCoste * 100 / registro(AppStrings.MiscTexts.cbq(741581690)))
            dblDescuento = System.Math.Round(dblDescuento, 2)

            ' Net is the amount minus coste, so with coste 0 and amount 200 it is 200.
            dblNeto = CDbl(registro(AppStrings.MiscTexts.cbq(741581690)) - dblCoste)
            dblNeto = System.Math.Round(dblNeto, 2)

            ' Tax is net times the rate field over 100: net 200 at rate 21 gives 42.
            dblImpuesto = CDbl(dblNeto * registro(AppGlobals.ErrorTexts.Ⴍ(741582126)) / 100)
            dblImpuesto = System.Math.Round(dblImpuesto, 2)

            ' descuento
            _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.Ⴍ(741581466) + CStr(dblDescuento) + AppGlobals.QueryTexts.Ⴍ(741582138)

            _reportBox.Text = _reportBox.Text + AppStrings.ConfigTexts.Ⴍ(741582192) + CStr(dblCoste) + AppGlobals.LabelTexts.Ⴍ(741582192)

            _reportBox.Text = _reportBox.Text + AppGlobals.PromptTexts.Ⴍ(741582195) + CStr(dblNeto) + AppGlobals.ErrorTexts.Ⴍ(741582124)

            ' observaciones
            If Not registro(AppGlobals.LabelTexts.Ⴍ(741582159)) Is DBNull.Value Then
                _reportBox.Text = _reportBox.Text + AppGlobals.ErrorTexts.Ⴍ(741582096) + AppGlobals.ErrorTexts.Ⴍ(741582096) + AppGlobals.ErrorTexts.Ⴍ(741582123) & registro(AppGlobals.TitleTexts.Ⴍ(741581666)) & AppGlobals.LabelTexts.Ⴍ(741582094) & AppGlobals.LabelTexts.Ⴍ(741581012)
            Else
                _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.Ⴍ(741582148)
            End If

            _reportBox.Text = _reportBox.Text + AppGlobals.CaptionTexts.Ⴍ(741581497) + CStr(dblImpuesto) + AppGlobals.MessageTexts.Ⴍ(741582159)

            ' Total adds the already rounded net and tax, then rounds again: 200 + 42 = 242.
            dblTotal = dblNeto + dblImpuesto
            dblTotal = System.Math.Round(dblTotal, 2)
            _reportBox.Text = _reportBox.Text + AppGlobals.PromptTexts.Ⴍ(741582092) + CStr(dblTotal) + AppGlobals.ErrorTexts.Ⴍ(741582118)

            _reportBox.Text = _reportBox.Text + AppGlobals.QueryTexts.Ⴍ(741582135)

            ' The caller gets this field as a String, while the report text itself stays only in
            ' _reportBox.
            resultado = CStr(registro(AppGlobals.PromptTexts.Ⴍ(741582091)))

        Catch ex As Exception
            ' On any failure the caller receives this fixed text instead of the field value.
            resultado = AppStrings.ConfigTexts.Ⴍ(741581135)
        End Try

        Return resultado

    End Function

End Class
End Namespace
