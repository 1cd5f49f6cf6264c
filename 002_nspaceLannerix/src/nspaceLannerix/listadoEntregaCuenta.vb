' Gives callers named, strongly typed access to the sections and parameter fields of a Crystal
' Reports report class, instead of raw collection indices. The base ReportClass supplies
' ReportDefinition and DataDefinition, and each accessor here indexes one of those collections at
' a fixed position. The named properties therefore stay correct only while the report's section
' and parameter order matches the indices written below. Both resource names are fetched from the
' application's text tables on every read, and every overridable property ignores assignments.
Namespace nspaceLannerix
''' <summary>
'''Summary description for listadoEntregaCuenta.
'''</summary>
Public Class listadoEntregaCuenta
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Only the base constructor runs here; the overridden name properties below supply the
    ''' report's resource names.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' The name is looked up by numeric key in the label text table each time the getter
            ' runs, so editing that table entry changes the value returned. The setter discards
            ' assigned values, which makes the property read-only in effect.
            Return AppGlobals.LabelTexts.GetText(741582235)
        End Get
        Set
            'Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always true whatever is assigned, because the setter is empty.
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' Unlike ResourceName, this value comes from the error text table under a different
            ' key. The two lookups are independent, so editing one table entry does not update the
            ' other.
            Return AppGlobals.ErrorTexts.GetText(741581899)
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' These attributes keep the accessor out of the property grid and out of designer-generated
    ''' serialization, since it only reflects the live report definition.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Access is by position: index 0 is the first section in the report definition. If
            ' sections are added, removed or reordered in the report, this accessor and every
            ' following section accessor silently return a different section.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property ReportHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' ReportHeaderSection2 maps to position 1. The section's own name is never compared
            ' with the property name; only the index is used.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property lineaDetalle() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' lineaDetalle is position 3 of the six sections, 0 through 5, that this class
            ' exposes. Code that formats or suppresses it through this property depends on that
            ' section staying fourth.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property PageFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Position 5 is the last section exposed here; any later section in the report has no
            ' named accessor.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_MostrarLogoEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameter fields are indexed by position in DataDefinition.ParameterFields, from 0
            ' here up to 16 for Parameter_separadorMiles, seventeen accessors in all. Callers that
            ' set parameter values through these properties depend on that order matching the
            ' report's parameter list.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_Mostrar_recibo() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_Mostrar_entregas() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_importeEntregaCuenta() As CrystalDecisions.Shared.IParameterField
        Get
            ' Position 3. Like every parameter accessor here, it returns the IParameterField
            ' object itself rather than a value, so callers supply or read values through that
            ' object.
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_textoRecibo1() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_textoRecibo2() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_pendiente() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_soloEnteros() As CrystalDecisions.Shared.IParameterField
        Get
            ' Position 7. A caller that fills parameters by name through these properties still
            ' reaches the field at that index, whatever name the report gives it.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_texto() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_textoRecibi() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_importeTotalEntregaCuenta() As CrystalDecisions.Shared.IParameterField
        Get
            ' Position 10, while Parameter_importeEntregaCuenta sits at 3. If those two fields
            ' swapped places in the report, callers would fill the wrong one with no compile-time
            ' error.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_numeroPropuestaPedido() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_texto_entrega1() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(12)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_texto_entrega2() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(13)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_simboloTotales() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(14)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_separadorDecimal() As CrystalDecisions.Shared.IParameterField
        Get
            ' Position 15. This field and Parameter_separadorMiles at 16 are the last two
            ' accessors, so a parameter appended to the report would take index 17 and have no
            ' named property.
            Return Me.DataDefinition.ParameterFields(15)
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Parameter_separadorMiles() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 16 is the highest parameter position this class reads.
            Return Me.DataDefinition.ParameterFields(16)
        End Get
    End Property
End Class
End Namespace
