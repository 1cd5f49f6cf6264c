' Adds event handlers and helper types to the Lannerix form and defines DtoItem, a simple data
' holder. One handler hides the finishes panel and empties its container. Another reloads the
' current budget's rows and shows a hand cursor on the logo only when every row has a unit price.
' A third opens the manufacturer data dialog modally. Errors in these handlers are written to the
' log file and not rethrown.
Option Explicit On

Imports DataLayer.DL_General
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports CrystalDecisions.ReportSource
Imports System.Security.Permissions
Imports System.Web


Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix

    Inherits System.Windows.Forms.Form


    Private Sub HidePanel(sender As Object, e As System.EventArgs)

        AllFinishesPanel.Visible = False
        FinishesPanel.Controls.Clear()

    End Sub

    Private Sub ValidateBudgetRows(sender As System.Object, e As System.EventArgs)

        Try

            Dim adaDatosOferta As OleDbDataAdapter
            Dim dstDatosOferta As DataSet

            dstDatosOferta = New DataSet
            ' The query is the select text with the current budget id appended, and the rows are
            ' loaded into a table named by c_Presupuesto.
            adaDatosOferta = New OleDbDataAdapter(g_SelectPresupuesto & g_id_presupuesto, gg_cnLanneRix)
            adaDatosOferta.Fill(dstDatosOferta, c_Presupuesto)

            ' The first row with a missing price sets the arrow cursor and leaves, so the hand
            ' cursor is only reached when all rows have a price or there are no rows.
            For Each Registro As DataRow In dstDatosOferta.Tables(c_Presupuesto).Rows

                ' A DBNull price converts to an empty string, so null prices count as missing, as
                ' do prices that are only spaces.
                If Registro.Item(c_precioUnitario).ToString.Trim.Length = 0 Then ' entra si no hay algún precio unitario

                    LogoPictureBox.Cursor = Cursors.Arrow
                    Exit Sub

                End If

            Next

            LogoPictureBox.Cursor = Cursors.Hand

        Catch ex As Exception

            ' On failure the cursor keeps whatever it showed before.
            escribirFicheroLog(c_strErrorVB & ex.TargetSite.Name & c_strSaltoLinea & ex.ToString)

        End Try

    End Sub

    Private Sub OpenManufacturerData(sender As System.Object, e As System.EventArgs)

        Try

            ' Using disposes the dialog once ShowDialog returns, and setting Owner keeps the
            ' dialog above this form.
            Using cerrar_form As New frmDatosFabricantes

            cerrar_form.Owner = Me
            cerrar_form.ShowDialog()

            End Using

        Catch ex As Exception

            escribirFicheroLog(c_strSaltoLinea & ex.TargetSite.Name & c_strSaltoLinea & ex.ToString)

        End Try

    End Sub

    Private Shared Function ParseLastInt(texto As String) As Integer

        ' Takes the text after the last space, so "Linea 12" gives 12, and a string with no spaces
        ' is parsed whole. A last token that is not an integer throws FormatException.
        Return Integer.Parse(texto.Split(" "c).Last())

    End Function

    Public Enum TIPOS As Integer
        CARPETA = 1
        ELEMENTO = 2
        GRUPO = 3
    End Enum

    Private Structure CopyDataStruct
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    Private Structure LineOrder
        Public decoentity As Integer
        Public ordenacion_lineas As Integer
    End Structure


End Class



Public Class DtoItem

    ''' <summary>
    ''' Dto and Importe are stored as strings, so the Decimal arguments are converted to text under
    ''' the current culture; for example, 12.5 becomes "12,5" under a comma-decimal culture.
    ''' </summary>
    Sub New(id As Integer, descripcion As String, dto As Decimal, importe As Decimal)

        _ID = id
        _descripcion = descripcion
        _dto = dto
        _importe = importe

    End Sub

    Private _ID As Integer
    Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Private _descripcion As String
    Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            _descripcion = value
        End Set
    End Property


    Private _dto As String
    Property Dto() As String
        Get
            Return _dto
        End Get
        Set(ByVal value As String)
            _dto = value
        End Set
    End Property


    Private _importe As String
    Property Importe() As String
        Get
            Return _importe
        End Get
        Set(ByVal value As String)
            _importe = value
        End Set
    End Property

End Class

End Namespace
