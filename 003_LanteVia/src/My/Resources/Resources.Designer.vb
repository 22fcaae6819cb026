Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LanteVia.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _1438213980_Notes() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_1438213980_Notes", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property _1438387869_thumb_up() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_1438387869_thumb_up", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property aceptar32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aceptar32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property activar32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("activar32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property agenda16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("agenda16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property agendaTodasHoy() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("agendaTodasHoy", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property agendaTodasHoy1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("agendaTodasHoy1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AgendaVista() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AgendaVista", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AgendaVista1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AgendaVista1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AlmanaqueVista() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AlmanaqueVista", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property anularFiltros() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("anularFiltros", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property app16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("app16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B_down() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("B_down", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property B_down1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("B_down1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property B_up() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("B_up", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property B_up1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("B_up1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property bloquear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bloquear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Borrar256() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Borrar256", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BorrarRojo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BorrarRojo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BorrarRojo1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BorrarRojo1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property calculadora16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("calculadora16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property calendar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("calendar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property calendar1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("calendar1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cancelar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cancelar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cancelar_negro_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cancelar-negro-32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property candado_abierto() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("candado_abierto", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property candado_cerrado() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("candado_cerrado", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property candadoAbierto() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("candadoAbierto", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property candadoCerrado() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("candadoCerrado", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cerrar256() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Cerrar256", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property check() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CheckOff() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckOff", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CheckOff1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckOff1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CheckOn() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckOn", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property cita() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cita", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cita1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cita1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property computer16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("computer16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property config16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("config16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property copiarVista() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copiarVista", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cortar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cortar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CortarVista() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CortarVista", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CortarVista1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CortarVista1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property descarga_motor_access1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("descarga-motor-access1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property documentos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("documentos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property edit_find_replace() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("edit_find_replace", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property editar_documento() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editar_documento", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property editar_registro_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editar_registro_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property editar32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editar32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property eliminar32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eliminar32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property enfermera16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("enfermera16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property enfermera32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("enfermera32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property enviar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("enviar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_cambia_cita() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_cambia_cita", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_cancela_avisa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_cancela_avisa", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_consulta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_consulta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_espera() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_espera", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_facturar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_facturar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_final() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_final", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_inicial() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_inicial", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_no_acude() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_no_acude", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property estado_terminado_no_facturable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("estado_terminado_no_facturable", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property factura16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("factura16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FichaCliente() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FichaCliente", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property flecha_derecha() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flecha_derecha", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property flecha_hoy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flecha_hoy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property flecha_izquierda() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flecha_izquierda", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LanteVia() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("LanteVia", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property goma_borrar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("goma_borrar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property goma_borrar16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("goma_borrar16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property IconGreen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconGreen", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property IconMessenger() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMessenger", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property IconRed() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconRed", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property if_appointment_new_118907() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("if_appointment_new_118907", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property impresora16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("impresora16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property imprimir_factura() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imprimir_factura", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property imprimir_factura1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imprimir_factura1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16amarillo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16amarillo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16amarillo1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16amarillo1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16azul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16azul", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16azul1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16azul1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16azulFuerte() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16azulFuerte", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16azulFuerte1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16azulFuerte1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16gris() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16gris", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16gris1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16gris1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16naranja() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16naranja", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16naranja1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16naranja1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16rojo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16rojo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16rojo1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16rojo1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16rojo2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16rojo2", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16rosa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16rosa", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16rosa1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16rosa1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16verde() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16verde", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16verde1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16verde1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Led16violeta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16violeta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Led16violeta1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Led16violeta1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property listaBlanca1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("listaBlanca1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ListadoP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ListadoP", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property ListadoP1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ListadoP1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property llave16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("llave16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loading", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property logo_lanletec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_lanletec", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property lupa16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lupa16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LupaMas() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("LupaMas", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property LupaMenos() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("LupaMenos", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property ManoCoger() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ManoCoger", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property marcar_como() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("marcar_como", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property mas_cosas() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mas_cosas", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property mas_cosas1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mas_cosas1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property maximizar32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("maximizar32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property medicamentos16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("medicamentos16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property microscopio16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("microscopio16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property minimizar32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minimizar32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property mode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mode", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property nota() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("nota", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property notes1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notes1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property nueva_ficha() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nueva_ficha", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property nuevo_documento() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nuevo_documento", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property nuevo_registro_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nuevo_registro_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property nuevo32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nuevo32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property okmano() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("okmano", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property okmanonegra() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("okmanonegra", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property pacientes16x16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("pacientes16x16", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property pacientes32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pacientes32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property pdf16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pdf16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PegarVista() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PegarVista", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PP_azul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PP_azul", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PP_rojo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PP_rojo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property receta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("receta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property refrescar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refrescar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property refrescar1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refrescar1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property reloj() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("reloj", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property reloj1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("reloj1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property report() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("report", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property reportWord() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reportWord", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property salvar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("salvar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property transparente16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("transparente16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property user16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property user16x161() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("user16x161", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property v16x16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("v16x16", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
