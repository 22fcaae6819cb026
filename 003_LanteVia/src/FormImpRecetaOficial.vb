Imports System.IO
Imports System.Xml

''' <summary>
''' Official prescription of the medicines marked RMO. The doctor completes each line (packages,
''' duration, dosage, ...) and Imprimir hands the prescription over to RecetatorUSB: it writes
''' Traspaso_Recetator.xml in the doctor's RecetatorUSB folder (carpetaDatosLanteVia
''' RecetatorUSB\&lt;Id&gt;\, made from RecetatorUSB\Base when the doctor was given Recetator) and starts
''' RecetatorUSB.exe on that folder, which prints it and records it in Recetas_Impresas.
''' The caller passes dtMedicamentos (Id_medicamento, Nombre Comercial, RMO) the first time and
''' dtMedicamentosOficiales, as this form returned it, on a reprint. seImprimio tells whether
''' RecetatorUSB recorded new printed prescriptions.
''' </summary>
Public Class FormImpRecetaOficial
    Public dtMedicamentos As DataTable = Nothing
    Public dtMedicamentosOficiales As DataTable = Nothing
    Public pacienteNombre As String = ""
    Public pacienteDni As String = ""
    Public pacienteAnyoNacimiento As String = ""
    Public seImprimio As Boolean = False

    Private ReadOnly ficheroTraspaso As String = "Traspaso_Recetator.xml"
    Private claseBD As New ClassBD

    Private Sub FormImpRecetaOficial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        LabelPaciente.Text = String.Format("Paciente: {0}   DNI: {1}   Año nacimiento: {2}", pacienteNombre, pacienteDni, pacienteAnyoNacimiento)
        PrepararMedicamentosOficiales()
        Dgv.DataSource = dtMedicamentosOficiales
        If Dgv.Columns.Contains("Id_medicamento") Then Dgv.Columns("Id_medicamento").Visible = False
        If Dgv.Columns.Contains("RMO") Then Dgv.Columns("RMO").Visible = False
        If Dgv.Columns.Contains("Nombre Comercial") Then Dgv.Columns("Nombre Comercial").ReadOnly = True
    End Sub

    ''' <summary>
    ''' The first time, one line per RMO medicine with the columns of the hand-over file. A reprint
    ''' keeps the lines returned last time.
    ''' </summary>
    Public Sub PrepararMedicamentosOficiales()
        If dtMedicamentosOficiales IsNot Nothing Then Exit Sub
        dtMedicamentosOficiales = dtMedicamentos.Copy
        With dtMedicamentosOficiales.Columns
            .Add("numeroenvases", GetType(String)).DefaultValue = "1"
            .Add("duraciontratamiento", GetType(String)).DefaultValue = ""
            .Add("psologia", GetType(String)).DefaultValue = ""
            .Add("unidades", GetType(String)).DefaultValue = "1"
            .Add("pauta", GetType(String)).DefaultValue = ""
            .Add("numerodeordendedispensacion", GetType(String)).DefaultValue = "1"
            .Add("fechaprevistadispensacion", GetType(String)).DefaultValue = Now.ToShortDateString
            .Add("informacionalfarmaceutico", GetType(String)).DefaultValue = ""
            .Add("instruccionesalpaciente", GetType(String)).DefaultValue = ""
            .Add("diagnostico", GetType(String)).DefaultValue = ""
        End With
        For Each fila As DataRow In dtMedicamentosOficiales.Rows
            For Each columna As DataColumn In dtMedicamentosOficiales.Columns
                If IsDBNull(fila(columna)) AndAlso columna.DefaultValue IsNot DBNull.Value Then fila(columna) = columna.DefaultValue
            Next
        Next
    End Sub

    ''' <summary>
    ''' The doctor's RecetatorUSB data folder, ending in "\".
    ''' </summary>
    Public Function CarpetaRecetator() As String
        Return carpetaDatosLanteVia & "RecetatorUSB\" & UsuarioApp.Id.ToString & "\"
    End Function

    ''' <summary>
    ''' Writes the hand-over file in the format RecetatorUSB reads (basRecetator.AbrirXMLtraspaso).
    ''' </summary>
    Public Sub CrearXMLtraspaso(carpeta As String)
        Dim writerSettings As New XmlWriterSettings
        writerSettings.Indent = True
        Using writer As XmlWriter = XmlWriter.Create(carpeta & ficheroTraspaso, writerSettings)
            writer.WriteStartElement("documento")
            writer.WriteElementString("nombreimpresorarecetas", puestoImpresoraRecetas)
            writer.WriteStartElement("paciente")
            writer.WriteElementString("nombrepaciente", pacienteNombre)
            writer.WriteElementString("nacimiento", pacienteAnyoNacimiento)
            writer.WriteElementString("nifpaciente", pacienteDni)
            writer.WriteEndElement()
            For Each fila As DataRow In dtMedicamentosOficiales.Rows
                writer.WriteStartElement("medicamento")
                writer.WriteElementString("nombremedicamento", fila("Nombre Comercial").ToString)
                writer.WriteElementString("numeroenvases", fila("numeroenvases").ToString)
                writer.WriteElementString("duraciontratamiento", fila("duraciontratamiento").ToString)
                writer.WriteElementString("psologia", fila("psologia").ToString)
                writer.WriteElementString("unidades", fila("unidades").ToString)
                writer.WriteElementString("pauta", fila("pauta").ToString)
                writer.WriteElementString("fechaprescripcion", Now.ToShortDateString)
                writer.WriteElementString("numerodeordendedispensacion", fila("numerodeordendedispensacion").ToString)
                writer.WriteElementString("fechaprevistadispensacion", fila("fechaprevistadispensacion").ToString)
                writer.WriteElementString("informacionalfarmaceutico", fila("informacionalfarmaceutico").ToString)
                writer.WriteElementString("instruccionesalpaciente", fila("instruccionesalpaciente").ToString)
                writer.WriteElementString("diagnostico", fila("diagnostico").ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End Using
    End Sub

    ''' <summary>
    ''' Prescriptions RecetatorUSB has recorded in the doctor's Recetario, or -1 when it can't be read.
    ''' </summary>
    Public Function RecetasImpresas(carpeta As String) As Integer
        Dim cc As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & carpeta & "Recetario.accdb"
        claseBD.respEscalar = claseBD.EjecutarEscalar(cc, "SELECT COUNT(Id) FROM Recetas_Impresas", Nothing)
        If claseBD.respEscalar Is Nothing OrElse IsDBNull(claseBD.respEscalar) OrElse CStr(claseBD.respEscalar) = "ERROR" Then Return -1
        Return CInt(claseBD.respEscalar)
    End Function

    ''' <summary>
    ''' Hands the prescription over and waits for RecetatorUSB to finish. True when it recorded
    ''' new prescriptions.
    ''' </summary>
    Public Function TraspasarARecetator() As Boolean
        Dim carpeta As String = CarpetaRecetator()
        If Not Directory.Exists(carpeta) Then
            MsgBox("No existe la carpeta de Recetator de este médico (" & carpeta & "). Consulte al administrador.", MsgBoxStyle.Critical)
            Return False
        End If
        Dim programa As String = Path.Combine(Application.StartupPath, "RecetatorUSB.exe")
        If Not File.Exists(programa) Then
            MsgBox("No se encuentra RecetatorUSB en " & Application.StartupPath, MsgBoxStyle.Critical)
            Return False
        End If

        Dim impresasAntes As Integer = RecetasImpresas(carpeta)
        CrearXMLtraspaso(carpeta)
        Try
            ' RecetatorUSB reads its data folder as /rutadatos + /titularid, with "#" for spaces.
            Dim argumentos As String = String.Format("/rutadatos={0} /titularid={1}", (carpetaDatosLanteVia & "RecetatorUSB\").Replace(" ", "#"), UsuarioApp.Id)
            Using proceso As Process = Process.Start(New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = False})
                proceso.WaitForExit()
            End Using
        Catch ex As Exception
            SalvarError("FormImpRecetaOficial :: TraspasarARecetator" & vbNewLine & ex.Message)
            MsgBox("No se ha podido iniciar RecetatorUSB." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
        Return RecetasImpresas(carpeta) > impresasAntes
    End Function

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        Dgv.EndEdit()
        Cursor = Cursors.WaitCursor
        seImprimio = TraspasarARecetator()
        Cursor = Cursors.Default
        If seImprimio Then Me.Close()
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub
End Class
