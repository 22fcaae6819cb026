<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmDatosReceta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first: every WithEvents control field below is Nothing until it
    ''' creates and assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' Disposing is False when called from the finalizer, and then other managed objects
            ' must not be touched. Components stays Nothing when the designer added nothing that
            ' needs disposal.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtnRecetasImpresas As System.Windows.Forms.Button
    Friend WithEvents PanelMenu As System.Windows.Forms.Panel
    Friend WithEvents LabelPacientes As System.Windows.Forms.Label
    Friend WithEvents LabelMedicamentos As System.Windows.Forms.Label
    Friend WithEvents LabelConfiguracion As System.Windows.Forms.Label
    Friend WithEvents PanelSubMenu As System.Windows.Forms.Panel
    Friend WithEvents LabelOtrasOperaciones As System.Windows.Forms.Label
    Friend WithEvents LabelPresentarCambioNumeracion As System.Windows.Forms.Label
    Friend WithEvents LabelCargarRecetas As System.Windows.Forms.Label
    Friend WithEvents LabelCargarlogoColegio As System.Windows.Forms.Label
    Friend WithEvents LabelCargarLogoColegiado As System.Windows.Forms.Label
    Friend WithEvents ButtonBuscarPorDNI As System.Windows.Forms.Button
    Friend WithEvents ButtonLimpiarMedicamento As System.Windows.Forms.Button
    Friend WithEvents LabelMoverPendrive As System.Windows.Forms.Label
    Friend WithEvents TexInstruccionesFarmacia As System.Windows.Forms.TextBox

    ''' <summary>
    ''' This is Nothing until something assigns a table, so readers must check for Nothing before
    ''' using rows or columns. Being Public, code outside this form can replace it.
    ''' </summary>
    Public dtMedicamentos As DataTable
    ''' <summary>
    ''' Point is a value type, so this holds 0,0 rather than Nothing until it is first set.
    ''' </summary>
    Dim posPunteroRaton As Point
    ''' <summary>
    ''' Because it starts at zero, no printed prescriptions are being counted down until a value is
    ''' assigned.
    ''' </summary>
    Dim contadorRecetasLocal As Integer = 0 '  este contados se van reduciendo y llegan a 0. Es una forma de contar las recetas que el usuario ha estado imprimiendo 
End Class
