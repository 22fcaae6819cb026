Partial Class FrmDatosReceta
    Inherits System.Windows.Forms.Form

    Friend WithEvents TexNombrePaciente As System.Windows.Forms.TextBox
    Friend WithEvents TexNacimiento As System.Windows.Forms.TextBox
    Friend WithEvents TexNIFpaciente As System.Windows.Forms.TextBox
    Friend WithEvents TexNumEnvases As System.Windows.Forms.TextBox
    Friend WithEvents TexDuracion As System.Windows.Forms.TextBox
    Friend WithEvents TexPsologia As System.Windows.Forms.TextBox
    Friend WithEvents TexUnidades As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TexNumOrden As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TexFechaPrevista As System.Windows.Forms.TextBox
    Friend WithEvents TexDireccion As System.Windows.Forms.TextBox
    Friend WithEvents TexCPcolegiado As System.Windows.Forms.TextBox
    Friend WithEvents TexfechaPrescipcion As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TexMedicamento As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TexDiagnostico As System.Windows.Forms.TextBox
    Friend WithEvents TexInstruccionesPaciente As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents BtnLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TexPauta As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2Sgs As System.Windows.Forms.Timer
    Friend WithEvents LabMsg As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
