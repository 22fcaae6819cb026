<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FicherosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlantillasAgendasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PacientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerPacientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoPacienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FusionarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AseguradorasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FestivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActividadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActividadesGruposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeyedasModoCitaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTiposDocumentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConsentimientosTxt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEspecialidades = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedicamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaboratoriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PruebasTiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnfermeriaMotivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CitasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PacientesConsentimientoCorreoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenFotosPatologia = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenPacientesPatologia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDePruebasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUsuarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarContrseñaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdministradorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSincronizarUsuarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraciónHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraciónVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCargarLogo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCargarLogoColegio = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenConfiSms = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuModificarRutaDatos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuScripts = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuBBDDvacia = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanteViaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinalizarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TSDDBAgenda = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TsbCalendario = New System.Windows.Forms.ToolStripButton()
        Me.TsbPacientes = New System.Windows.Forms.ToolStripButton()
        Me.TsbListaEspera = New System.Windows.Forms.ToolStripButton()
        Me.MenuSMS = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TslLeyendaCitasDe = New System.Windows.Forms.ToolStripLabel()
        Me.TstbBuscaCitasPaciente = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbMiAgenda = New System.Windows.Forms.ToolStripButton()
        Me.TsbConsulta = New System.Windows.Forms.ToolStripButton()
        Me.TsbMedicamentos = New System.Windows.Forms.ToolStripButton()
        Me.TsbControlLaboratorios = New System.Windows.Forms.ToolStripButton()
        Me.TsbNotas = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbBloquear = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TsslActivacion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslPuesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelVerCitasH = New System.Windows.Forms.Panel()
        Me.BtnCerrarMsg = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpFechaAgendaH = New System.Windows.Forms.DateTimePicker()
        Me.ButtonVerCitasH = New System.Windows.Forms.Button()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.TimerNovedades = New System.Windows.Forms.Timer(Me.components)
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelVerCitasH.SuspendLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FicherosToolStripMenuItem, Me.ListadosToolStripMenuItem, Me.MiUsuarioToolStripMenuItem, Me.TsmBackup, Me.AdministradorToolStripMenuItem, Me.LanteViaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1285, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FicherosToolStripMenuItem
        '
        Me.FicherosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlantillasAgendasToolStripMenuItem, Me.PacientesToolStripMenuItem, Me.AseguradorasToolStripMenuItem, Me.FestivosToolStripMenuItem, Me.ActividadesToolStripMenuItem, Me.ActividadesGruposToolStripMenuItem, Me.LeyedasModoCitaciónToolStripMenuItem, Me.MenuTiposDocumentos, Me.MenuConsentimientosTxt, Me.MenuEspecialidades, Me.MedicamentosToolStripMenuItem, Me.LaboratoriosToolStripMenuItem, Me.PruebasTiposToolStripMenuItem, Me.EnfermeriaMotivosToolStripMenuItem})
        Me.FicherosToolStripMenuItem.Name = "FicherosToolStripMenuItem"
        Me.FicherosToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.FicherosToolStripMenuItem.Text = "Ficheros"
        '
        'PlantillasAgendasToolStripMenuItem
        '
        Me.PlantillasAgendasToolStripMenuItem.Name = "PlantillasAgendasToolStripMenuItem"
        Me.PlantillasAgendasToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.PlantillasAgendasToolStripMenuItem.Text = "Plantillas Agendas"
        '
        'PacientesToolStripMenuItem
        '
        Me.PacientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerPacientesToolStripMenuItem, Me.NuevoPacienteToolStripMenuItem, Me.FusionarToolStripMenuItem})
        Me.PacientesToolStripMenuItem.Image = My.Resources.Resources.pacientes32x32
        Me.PacientesToolStripMenuItem.Name = "PacientesToolStripMenuItem"
        Me.PacientesToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.PacientesToolStripMenuItem.Text = "Pacientes"
        '
        'VerPacientesToolStripMenuItem
        '
        Me.VerPacientesToolStripMenuItem.Name = "VerPacientesToolStripMenuItem"
        Me.VerPacientesToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.VerPacientesToolStripMenuItem.Text = "Consulta"
        '
        'NuevoPacienteToolStripMenuItem
        '
        Me.NuevoPacienteToolStripMenuItem.Name = "NuevoPacienteToolStripMenuItem"
        Me.NuevoPacienteToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.NuevoPacienteToolStripMenuItem.Text = "Nuevo"
        '
        'FusionarToolStripMenuItem
        '
        Me.FusionarToolStripMenuItem.Name = "FusionarToolStripMenuItem"
        Me.FusionarToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.FusionarToolStripMenuItem.Text = "Fusionar"
        Me.FusionarToolStripMenuItem.Visible = False
        '
        'AseguradorasToolStripMenuItem
        '
        Me.AseguradorasToolStripMenuItem.Name = "AseguradorasToolStripMenuItem"
        Me.AseguradorasToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.AseguradorasToolStripMenuItem.Text = "Aseguradoras"
        '
        'FestivosToolStripMenuItem
        '
        Me.FestivosToolStripMenuItem.Name = "FestivosToolStripMenuItem"
        Me.FestivosToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.FestivosToolStripMenuItem.Text = "Festivos"
        '
        'ActividadesToolStripMenuItem
        '
        Me.ActividadesToolStripMenuItem.Name = "ActividadesToolStripMenuItem"
        Me.ActividadesToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.ActividadesToolStripMenuItem.Text = "Actividades"
        '
        'ActividadesGruposToolStripMenuItem
        '
        Me.ActividadesGruposToolStripMenuItem.Name = "ActividadesGruposToolStripMenuItem"
        Me.ActividadesGruposToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.ActividadesGruposToolStripMenuItem.Text = "Actividades. Grupos"
        '
        'LeyedasModoCitaciónToolStripMenuItem
        '
        Me.LeyedasModoCitaciónToolStripMenuItem.Name = "LeyedasModoCitaciónToolStripMenuItem"
        Me.LeyedasModoCitaciónToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.LeyedasModoCitaciónToolStripMenuItem.Text = "Leyedas modo citación"
        '
        'MenuTiposDocumentos
        '
        Me.MenuTiposDocumentos.Name = "MenuTiposDocumentos"
        Me.MenuTiposDocumentos.Size = New System.Drawing.Size(216, 22)
        Me.MenuTiposDocumentos.Text = "Gestión documental. Tipos"
        '
        'MenuConsentimientosTxt
        '
        Me.MenuConsentimientosTxt.Name = "MenuConsentimientosTxt"
        Me.MenuConsentimientosTxt.Size = New System.Drawing.Size(216, 22)
        Me.MenuConsentimientosTxt.Text = "Consentimientos (PDF)"
        '
        'MenuEspecialidades
        '
        Me.MenuEspecialidades.Name = "MenuEspecialidades"
        Me.MenuEspecialidades.Size = New System.Drawing.Size(216, 22)
        Me.MenuEspecialidades.Text = "Especialidades"
        '
        'MedicamentosToolStripMenuItem
        '
        Me.MedicamentosToolStripMenuItem.Image = My.Resources.Resources.medicamentos16x16
        Me.MedicamentosToolStripMenuItem.Name = "MedicamentosToolStripMenuItem"
        Me.MedicamentosToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.MedicamentosToolStripMenuItem.Text = "Medicamentos"
        '
        'LaboratoriosToolStripMenuItem
        '
        Me.LaboratoriosToolStripMenuItem.Name = "LaboratoriosToolStripMenuItem"
        Me.LaboratoriosToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.LaboratoriosToolStripMenuItem.Text = "Laboratorios"
        '
        'PruebasTiposToolStripMenuItem
        '
        Me.PruebasTiposToolStripMenuItem.Name = "PruebasTiposToolStripMenuItem"
        Me.PruebasTiposToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.PruebasTiposToolStripMenuItem.Text = "Pruebas. Tipos"
        '
        'EnfermeriaMotivosToolStripMenuItem
        '
        Me.EnfermeriaMotivosToolStripMenuItem.Name = "EnfermeriaMotivosToolStripMenuItem"
        Me.EnfermeriaMotivosToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.EnfermeriaMotivosToolStripMenuItem.Text = "Enfermería. Motivos"
        '
        'ListadosToolStripMenuItem
        '
        Me.ListadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CitasToolStripMenuItem, Me.PacientesConsentimientoCorreoToolStripMenuItem, Me.MenFotosPatologia, Me.MenPacientesPatologia, Me.ControlDePruebasToolStripMenuItem})
        Me.ListadosToolStripMenuItem.Name = "ListadosToolStripMenuItem"
        Me.ListadosToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ListadosToolStripMenuItem.Text = "Listados"
        '
        'CitasToolStripMenuItem
        '
        Me.CitasToolStripMenuItem.Name = "CitasToolStripMenuItem"
        Me.CitasToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.CitasToolStripMenuItem.Text = "Citas"
        '
        'PacientesConsentimientoCorreoToolStripMenuItem
        '
        Me.PacientesConsentimientoCorreoToolStripMenuItem.Name = "PacientesConsentimientoCorreoToolStripMenuItem"
        Me.PacientesConsentimientoCorreoToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.PacientesConsentimientoCorreoToolStripMenuItem.Text = "Pacientes consentimiento correo"
        '
        'MenFotosPatologia
        '
        Me.MenFotosPatologia.Name = "MenFotosPatologia"
        Me.MenFotosPatologia.Size = New System.Drawing.Size(247, 22)
        Me.MenFotosPatologia.Text = "Fotos por patología"
        '
        'MenPacientesPatologia
        '
        Me.MenPacientesPatologia.Name = "MenPacientesPatologia"
        Me.MenPacientesPatologia.Size = New System.Drawing.Size(247, 22)
        Me.MenPacientesPatologia.Text = "Pacientes por patología"
        '
        'ControlDePruebasToolStripMenuItem
        '
        Me.ControlDePruebasToolStripMenuItem.Name = "ControlDePruebasToolStripMenuItem"
        Me.ControlDePruebasToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ControlDePruebasToolStripMenuItem.Text = "Control de pruebas"
        '
        'MiUsuarioToolStripMenuItem
        '
        Me.MiUsuarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CambiarContrseñaToolStripMenuItem})
        Me.MiUsuarioToolStripMenuItem.Image = My.Resources.Resources.user16x16
        Me.MiUsuarioToolStripMenuItem.Name = "MiUsuarioToolStripMenuItem"
        Me.MiUsuarioToolStripMenuItem.Size = New System.Drawing.Size(91, 20)
        Me.MiUsuarioToolStripMenuItem.Text = "Mi usuario"
        '
        'CambiarContrseñaToolStripMenuItem
        '
        Me.CambiarContrseñaToolStripMenuItem.Image = My.Resources.Resources.llave16x16
        Me.CambiarContrseñaToolStripMenuItem.Name = "CambiarContrseñaToolStripMenuItem"
        Me.CambiarContrseñaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CambiarContrseñaToolStripMenuItem.Text = "Cambiar contraseña"
        '
        'TsmBackup
        '
        Me.TsmBackup.Name = "TsmBackup"
        Me.TsmBackup.Size = New System.Drawing.Size(121, 20)
        Me.TsmBackup.Text = "Copia de seguridad"
        '
        'AdministradorToolStripMenuItem
        '
        Me.AdministradorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UsuariosToolStripMenuItem, Me.MenuSincronizarUsuarios, Me.ConfiguraciónHorizontalToolStripMenuItem, Me.ConfiguraciónVerticalToolStripMenuItem, Me.MenuCargarLogo, Me.MenuCargarLogoColegio, Me.MenConfiSms, Me.ToolStripSeparator3, Me.MenuModificarRutaDatos, Me.MenuScripts, Me.MenuBBDDvacia})
        Me.AdministradorToolStripMenuItem.Name = "AdministradorToolStripMenuItem"
        Me.AdministradorToolStripMenuItem.Size = New System.Drawing.Size(95, 20)
        Me.AdministradorToolStripMenuItem.Text = "Administrador"
        '
        'UsuariosToolStripMenuItem
        '
        Me.UsuariosToolStripMenuItem.Image = My.Resources.Resources.user16x16
        Me.UsuariosToolStripMenuItem.Name = "UsuariosToolStripMenuItem"
        Me.UsuariosToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.UsuariosToolStripMenuItem.Text = "Usuarios"
        '
        'MenuSincronizarUsuarios
        '
        Me.MenuSincronizarUsuarios.Name = "MenuSincronizarUsuarios"
        Me.MenuSincronizarUsuarios.Size = New System.Drawing.Size(268, 22)
        Me.MenuSincronizarUsuarios.Text = "Sincronizar usuarios con Creagestión"
        '
        'ConfiguraciónHorizontalToolStripMenuItem
        '
        Me.ConfiguraciónHorizontalToolStripMenuItem.Name = "ConfiguraciónHorizontalToolStripMenuItem"
        Me.ConfiguraciónHorizontalToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ConfiguraciónHorizontalToolStripMenuItem.Text = "Configuración horizontal"
        '
        'ConfiguraciónVerticalToolStripMenuItem
        '
        Me.ConfiguraciónVerticalToolStripMenuItem.Name = "ConfiguraciónVerticalToolStripMenuItem"
        Me.ConfiguraciónVerticalToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ConfiguraciónVerticalToolStripMenuItem.Text = "Configuración vertical"
        '
        'MenuCargarLogo
        '
        Me.MenuCargarLogo.Name = "MenuCargarLogo"
        Me.MenuCargarLogo.Size = New System.Drawing.Size(268, 22)
        Me.MenuCargarLogo.Text = "Cargar logotipo "
        '
        'MenuCargarLogoColegio
        '
        Me.MenuCargarLogoColegio.Name = "MenuCargarLogoColegio"
        Me.MenuCargarLogoColegio.Size = New System.Drawing.Size(268, 22)
        Me.MenuCargarLogoColegio.Text = "Cargar logotipo Colegio Médico"
        '
        'MenConfiSms
        '
        Me.MenConfiSms.Name = "MenConfiSms"
        Me.MenConfiSms.Size = New System.Drawing.Size(268, 22)
        Me.MenConfiSms.Text = "Módulo SMS. Configuración"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(265, 6)
        '
        'MenuModificarRutaDatos
        '
        Me.MenuModificarRutaDatos.Name = "MenuModificarRutaDatos"
        Me.MenuModificarRutaDatos.Size = New System.Drawing.Size(268, 22)
        Me.MenuModificarRutaDatos.Text = "Modificar ruta datos"
        '
        'MenuScripts
        '
        Me.MenuScripts.Name = "MenuScripts"
        Me.MenuScripts.Size = New System.Drawing.Size(268, 22)
        Me.MenuScripts.Text = "Cargar scripts BBDD"
        '
        'MenuBBDDvacia
        '
        Me.MenuBBDDvacia.Name = "MenuBBDDvacia"
        Me.MenuBBDDvacia.Size = New System.Drawing.Size(268, 22)
        Me.MenuBBDDvacia.Text = "Restablecer base de datos"
        '
        'LanteViaToolStripMenuItem
        '
        Me.LanteViaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinalizarToolStripMenuItem1, Me.AcercaDeToolStripMenuItem, Me.ManualToolStripMenuItem})
        Me.LanteViaToolStripMenuItem.Name = "LanteViaToolStripMenuItem"
        Me.LanteViaToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.LanteViaToolStripMenuItem.Text = "LanteVia"
        '
        'FinalizarToolStripMenuItem1
        '
        Me.FinalizarToolStripMenuItem1.Name = "FinalizarToolStripMenuItem1"
        Me.FinalizarToolStripMenuItem1.Size = New System.Drawing.Size(135, 22)
        Me.FinalizarToolStripMenuItem1.Text = "Finalizar"
        '
        'AcercaDeToolStripMenuItem
        '
        Me.AcercaDeToolStripMenuItem.Name = "AcercaDeToolStripMenuItem"
        Me.AcercaDeToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AcercaDeToolStripMenuItem.Text = "Acerca de..."
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.ManualToolStripMenuItem.Text = "Manual"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.TSDDBAgenda, Me.TsbCalendario, Me.TsbPacientes, Me.TsbListaEspera, Me.MenuSMS, Me.ToolStripSeparator1, Me.TslLeyendaCitasDe, Me.TstbBuscaCitasPaciente, Me.ToolStripButton1, Me.ToolStripSeparator2, Me.TsbMiAgenda, Me.TsbConsulta, Me.TsbMedicamentos, Me.TsbControlLaboratorios, Me.TsbNotas, Me.ToolStripSeparator4, Me.TsbBloquear})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1285, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel1.Text = " "
        '
        'TSDDBAgenda
        '
        Me.TSDDBAgenda.Image = My.Resources.Resources.agenda16x16
        Me.TSDDBAgenda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDBAgenda.Name = "TSDDBAgenda"
        Me.TSDDBAgenda.Size = New System.Drawing.Size(82, 22)
        Me.TSDDBAgenda.Text = "Agendas"
        '
        'TsbCalendario
        '
        Me.TsbCalendario.Image = My.Resources.Resources.calendar
        Me.TsbCalendario.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbCalendario.Name = "TsbCalendario"
        Me.TsbCalendario.Size = New System.Drawing.Size(84, 22)
        Me.TsbCalendario.Text = "Calendario"
        '
        'TsbPacientes
        '
        Me.TsbPacientes.Image = My.Resources.Resources.pacientes32x32
        Me.TsbPacientes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbPacientes.Name = "TsbPacientes"
        Me.TsbPacientes.Size = New System.Drawing.Size(77, 22)
        Me.TsbPacientes.Text = "Pacientes"
        '
        'TsbListaEspera
        '
        Me.TsbListaEspera.Image = My.Resources.Resources.notes1
        Me.TsbListaEspera.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbListaEspera.Name = "TsbListaEspera"
        Me.TsbListaEspera.Size = New System.Drawing.Size(88, 22)
        Me.TsbListaEspera.Text = "Lista espera"
        '
        'MenuSMS
        '
        Me.MenuSMS.Image = My.Resources.Resources.enviar
        Me.MenuSMS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MenuSMS.Name = "MenuSMS"
        Me.MenuSMS.Size = New System.Drawing.Size(50, 22)
        Me.MenuSMS.Text = "SMS"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TslLeyendaCitasDe
        '
        Me.TslLeyendaCitasDe.Name = "TslLeyendaCitasDe"
        Me.TslLeyendaCitasDe.Size = New System.Drawing.Size(58, 22)
        Me.TslLeyendaCitasDe.Text = "Citas de..."
        '
        'TstbBuscaCitasPaciente
        '
        Me.TstbBuscaCitasPaciente.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TstbBuscaCitasPaciente.Name = "TstbBuscaCitasPaciente"
        Me.TstbBuscaCitasPaciente.Size = New System.Drawing.Size(150, 25)
        Me.TstbBuscaCitasPaciente.ToolTipText = "Introduzca aquí el paciente para buscar sus citas"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.lupa16x16
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Muestra las citas del paciente introducido"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'TsbMiAgenda
        '
        Me.TsbMiAgenda.Image = My.Resources.Resources.agenda16x16
        Me.TsbMiAgenda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbMiAgenda.Name = "TsbMiAgenda"
        Me.TsbMiAgenda.Size = New System.Drawing.Size(83, 22)
        Me.TsbMiAgenda.Text = "Mi agenda"
        '
        'TsbConsulta
        '
        Me.TsbConsulta.Image = My.Resources.Resources.estado_consulta
        Me.TsbConsulta.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbConsulta.Name = "TsbConsulta"
        Me.TsbConsulta.Size = New System.Drawing.Size(124, 22)
        Me.TsbConsulta.Text = "Mi paciente activo"
        '
        'TsbMedicamentos
        '
        Me.TsbMedicamentos.Image = My.Resources.Resources.medicamentos16x16
        Me.TsbMedicamentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbMedicamentos.Name = "TsbMedicamentos"
        Me.TsbMedicamentos.Size = New System.Drawing.Size(106, 22)
        Me.TsbMedicamentos.Text = "Medicamentos"
        '
        'TsbControlLaboratorios
        '
        Me.TsbControlLaboratorios.Image = My.Resources.Resources.microscopio16
        Me.TsbControlLaboratorios.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TsbControlLaboratorios.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbControlLaboratorios.Name = "TsbControlLaboratorios"
        Me.TsbControlLaboratorios.Size = New System.Drawing.Size(69, 22)
        Me.TsbControlLaboratorios.Text = "Pruebas"
        Me.TsbControlLaboratorios.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TsbNotas
        '
        Me.TsbNotas.Image = My.Resources.Resources.notes1
        Me.TsbNotas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbNotas.Name = "TsbNotas"
        Me.TsbNotas.Size = New System.Drawing.Size(58, 22)
        Me.TsbNotas.Text = "Notas"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'TsbBloquear
        '
        Me.TsbBloquear.Image = My.Resources.Resources.bloquear
        Me.TsbBloquear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbBloquear.Name = "TsbBloquear"
        Me.TsbBloquear.Size = New System.Drawing.Size(74, 22)
        Me.TsbBloquear.Text = "Bloquear"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsslActivacion, Me.TsslPuesto, Me.TsslUsuario, Me.TsslVersion})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 428)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1285, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TsslActivacion
        '
        Me.TsslActivacion.Image = My.Resources.Resources.app16x16
        Me.TsslActivacion.Name = "TsslActivacion"
        Me.TsslActivacion.Size = New System.Drawing.Size(98, 17)
        Me.TsslActivacion.Text = "TsslActivacion"
        '
        'TsslPuesto
        '
        Me.TsslPuesto.Image = My.Resources.Resources.computer16x16
        Me.TsslPuesto.Name = "TsslPuesto"
        Me.TsslPuesto.Size = New System.Drawing.Size(78, 17)
        Me.TsslPuesto.Text = "TsslPuesto"
        '
        'TsslUsuario
        '
        Me.TsslUsuario.Image = My.Resources.Resources.llave16x16
        Me.TsslUsuario.Name = "TsslUsuario"
        Me.TsslUsuario.Size = New System.Drawing.Size(82, 17)
        Me.TsslUsuario.Text = "TsslUsuario"
        '
        'TsslVersion
        '
        Me.TsslVersion.Name = "TsslVersion"
        Me.TsslVersion.Size = New System.Drawing.Size(64, 17)
        Me.TsslVersion.Text = "TsslVersión"
        '
        'PanelVerCitasH
        '
        Me.PanelVerCitasH.Controls.Add(Me.BtnCerrarMsg)
        Me.PanelVerCitasH.Controls.Add(Me.Label1)
        Me.PanelVerCitasH.Controls.Add(Me.DtpFechaAgendaH)
        Me.PanelVerCitasH.Controls.Add(Me.ButtonVerCitasH)
        Me.PanelVerCitasH.Location = New System.Drawing.Point(140, 57)
        Me.PanelVerCitasH.Name = "PanelVerCitasH"
        Me.PanelVerCitasH.Size = New System.Drawing.Size(253, 113)
        Me.PanelVerCitasH.TabIndex = 14
        Me.PanelVerCitasH.Visible = False
        '
        'BtnCerrarMsg
        '
        Me.BtnCerrarMsg.FlatAppearance.BorderSize = 0
        Me.BtnCerrarMsg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCerrarMsg.Image = CType(resources.GetObject("BtnCerrarMsg.Image"), System.Drawing.Image)
        Me.BtnCerrarMsg.Location = New System.Drawing.Point(215, 6)
        Me.BtnCerrarMsg.Name = "BtnCerrarMsg"
        Me.BtnCerrarMsg.Size = New System.Drawing.Size(32, 22)
        Me.BtnCerrarMsg.TabIndex = 67
        Me.BtnCerrarMsg.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Fecha"
        '
        'DtpFechaAgendaH
        '
        Me.DtpFechaAgendaH.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFechaAgendaH.Location = New System.Drawing.Point(12, 32)
        Me.DtpFechaAgendaH.Name = "DtpFechaAgendaH"
        Me.DtpFechaAgendaH.Size = New System.Drawing.Size(111, 20)
        Me.DtpFechaAgendaH.TabIndex = 1
        '
        'ButtonVerCitasH
        '
        Me.ButtonVerCitasH.Location = New System.Drawing.Point(87, 77)
        Me.ButtonVerCitasH.Name = "ButtonVerCitasH"
        Me.ButtonVerCitasH.Size = New System.Drawing.Size(151, 23)
        Me.ButtonVerCitasH.TabIndex = 0
        Me.ButtonVerCitasH.Text = "Ver Listado Citas"
        Me.ButtonVerCitasH.UseVisualStyleBackColor = True
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Location = New System.Drawing.Point(140, 176)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(207, 177)
        Me.PictureBoxLogo.TabIndex = 16
        Me.PictureBoxLogo.TabStop = False
        Me.PictureBoxLogo.Visible = False
        '
        'PanelLeft
        '
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 49)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(134, 379)
        Me.PanelLeft.TabIndex = 18
        '
        'TimerNovedades
        '
        Me.TimerNovedades.Enabled = True
        Me.TimerNovedades.Interval = 900000
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(426, 64)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(398, 339)
        Me.RichTextBox1.TabIndex = 20
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(830, 65)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(398, 339)
        Me.RichTextBox2.TabIndex = 21
        Me.RichTextBox2.Text = ""
        Me.RichTextBox2.Visible = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1285, 450)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.Controls.Add(Me.PanelVerCitasH)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "FormMain"
        Me.Text = "LanteVia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelVerCitasH.ResumeLayout(False)
        Me.PanelVerCitasH.PerformLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FicherosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PlantillasAgendasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TsslActivacion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TsslUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AdministradorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsuariosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiUsuarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarContrseñaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PacientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AseguradorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FestivosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActividadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActividadesGruposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeyedasModoCitaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraciónHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraciónVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevoPacienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerPacientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbPacientes As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsslPuesto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSDDBAgenda As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MedicamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbMiAgenda As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbConsulta As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbMedicamentos As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbCalendario As System.Windows.Forms.ToolStripButton
    Friend WithEvents LanteViaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalizarToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcercaDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbBloquear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ListadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CitasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PacientesConsentimientoCorreoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelVerCitasH As System.Windows.Forms.Panel
    Friend WithEvents BtnCerrarMsg As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFechaAgendaH As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonVerCitasH As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TslLeyendaCitasDe As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TstbBuscaCitasPaciente As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbListaEspera As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuTiposDocumentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenFotosPatologia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenPacientesPatologia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCargarLogo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents MenuModificarRutaDatos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuBBDDvacia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuConsentimientosTxt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEspecialidades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents MenuCargarLogoColegio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSMS As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenConfiSms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSincronizarUsuarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsslVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuScripts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaboratoriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlDePruebasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerNovedades As System.Windows.Forms.Timer
    Friend WithEvents TsbControlLaboratorios As System.Windows.Forms.ToolStripButton
    Friend WithEvents PruebasTiposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbNotas As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents EnfermeriaMotivosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FusionarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmBackup As System.Windows.Forms.ToolStripMenuItem

End Class
