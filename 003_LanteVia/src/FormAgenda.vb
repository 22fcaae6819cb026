' Holds the controls and private state of the FormAgenda window, which inherits Form. Buttons,
' labels, text boxes and context-menu items are declared WithEvents so event handlers can attach
' to them through Handles clauses. Because the class is Partial, every Partial FormAgenda
' declaration compiles into this one class and can use these fields directly. State fields start
' at their defaults: Nothing for objects and zero for Integers.
Imports GesFacProMini
Imports System.Drawing.Printing
Imports System.Security.Cryptography
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormAgenda
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a different control to any WithEvents field detaches its Handles-bound handlers
    ''' from the previous control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents BtnCerrar As System.Windows.Forms.Button
    Friend WithEvents BtnFacturar As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TexLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TexProvincia As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TexCpostal As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Texdireccion As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TexNIF As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TexNombre As System.Windows.Forms.TextBox
    Friend WithEvents LabelPacienteCP As System.Windows.Forms.Label
    Friend WithEvents LabelCitaId As System.Windows.Forms.Label
    Friend WithEvents LabelIndiceFila As System.Windows.Forms.Label
    Friend WithEvents ButtonImprimirFactura As System.Windows.Forms.Button
    Friend WithEvents TsmiCitarOtraHora As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CitarOtraHoraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetalleCitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConvertirEnPacienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonDetalleCita As System.Windows.Forms.Button
    Friend WithEvents LabelMenor1 As System.Windows.Forms.Label
    Friend WithEvents LabelMenor2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMenor As System.Windows.Forms.TextBox
    Friend WithEvents LabelCuentaId As System.Windows.Forms.Label
    Friend WithEvents ButtonJustificante As System.Windows.Forms.Button
    Friend WithEvents ButtonSubPlantilla As System.Windows.Forms.Button
    Friend WithEvents ButtonDiaEspecifico As System.Windows.Forms.Button
    Friend WithEvents NoFacturableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelaCitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiaCitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoAcudeNiAvisaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonBono As System.Windows.Forms.Button
    Friend WithEvents ButtonTarjetaRegalo As System.Windows.Forms.Button

    ''' <summary>
    ''' This is the only Public state field, so code outside the form can set or read the date
    ''' directly. Until it is assigned, it holds Date.MinValue.
    ''' </summary>
    Public FechaSel As Date

    Dim claseBD As ClassBD
    Dim _vFechaSel As Date
    ''' <summary>
    ''' These three counters start at zero each time a FormAgenda instance is created.
    ''' </summary>
    Private HuecosTotales As Integer
    Private HuecosOcupados As Integer
    Private HanLLegado As Integer
    ''' <summary>
    ''' This stays Nothing until a dictionary is assigned, so a lookup before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private leyendasModoCitacion As Dictionary(Of Integer, String)
    Dim cAgenda As ClaseAgenda
    Dim colorOld1 As Color

    Dim pacienteDocumento As ClasePaciente
    ''' <summary>
    ''' Keys sort by string comparison, so hour keys come out in time order only if they have equal
    ''' width: "09:00" precedes "10:00", but "9:00" would follow it.
    ''' </summary>
    Private slHoras As SortedList(Of String, Hashtable)
    ''' <summary>
    ''' A non-generic Hashtable returns its values as Object, so code that reads them must cast them
    ''' to the stored type.
    ''' </summary>
    Private htHorasParametros As Hashtable
    Private fechaAgendaOld As Date
    Private claseAgenda2017 As ClassAgenda2017
    Private tPlantillaDiaEspecifico As DataTable

End Class
