Public Class FormVistaH

#Region "DECLARACION DE PROPIEDADES PÚBLICAS"
    ''' <summary>
    ''' Chooses which form BtnVista_Click opens for the current row. Only "CITA", "PACIENTE", "FOTO"
    ''' and "PROCESO" are handled, so any other value, including the default empty string, makes
    ''' that button do nothing.
    ''' </summary>
    Public verRegistroSeleccionado As String = ""

    ''' <summary>
    ''' Load only copies this into TexBuscar after the data is loaded and the grid is prepared. The
    ''' text is used as a filter only when Busca later runs, for example through Enter, BtnBuscar or
    ''' Refrescar.
    ''' </summary>
    Public cadenaBuscar As String = "" 'PARA INFORMAR EL TEXTO A BUSCAR Y ASI MOSTRAR DIRECTAMENTE LOS RESULTADOS

    ''' <summary>
    ''' Index into the ten CbTipoFiltro items added in Load, from 0 = "Empieza" to 9 =
    ''' "Falso/Inactivo/No". It is applied only when CamposEnLosQueBuscar has entries, and it must
    ''' be in 0..9 or setting SelectedIndex throws.
    ''' </summary>
    Public filtroId As Integer = 0

    ''' <summary>
    ''' Base query for every search. Busca appends " WHERE (...)" directly to this text, so it has
    ''' to end at a point where a WHERE clause can follow. It is also the first query loaded when
    ''' SqlStringInicial is empty.
    ''' </summary>
    Public SqlString As String 'SQL principal

    ''' <summary>
    ''' The only use here is as the default for NombreTablaParaDelete when deleting is allowed.
    ''' </summary>
    Public NombreTabla As String 'Nombre de la tabla durvante el insert y el update

    ''' <summary>
    ''' Load fills this from NombreTabla when it is left empty and PermitirBorrar is on.
    ''' </summary>
    Public NombreTablaParaDelete As String = "" 'Nombre de la tabla para borrado, por si fuera diferente a la anterior

    ''' <summary>
    ''' Column name used in four places: to paint the key column gold and make it read-only, to
    ''' decide between insert and update (DBNull or 0 means a new row), and to find the matching
    ''' DGVdevuelta row when a multiselect row is clicked again. When blank, FormClosing skips
    ''' flushing pending edits.
    ''' </summary>
    Public CampoClave As String = "" 'Indica el nombre del campo clave. Siempre debe de informarse

    Public valorCampoClave As String = "" 'Valor del campo clave del registro seleccionado. Pere cargado.

    ''' <summary>
    ''' Used only for the first load. Busca replaces localListaParametros with a new dictionary, so
    ''' these caller parameters are not sent with filtered queries.
    ''' </summary>
    Public listaParametros As Dictionary(Of String, Object) = Nothing 'Lista de parámetros del comandoSql principal

    Public FrmVistaHllamante As FormVistaH = Nothing 'Formulario llamante. Util para trabajar con los datos

    ''' <summary>
    ''' When not empty, this replaces SqlString for the first load only. Busca always rebuilds from
    ''' SqlString.
    ''' </summary>
    Public SqlStringInicial As String = "" 'SQL a ejecutar inicialmente cuando se carga el formulario. 

    ''' <summary>
    ''' When not empty, BtnVista is relabelled "&amp;Editar" with the image of PicEditar. It has no
    ''' other use in this form.
    ''' </summary>
    Public SqlStringVista As String = "" 'SQL a ejecutar cuando se va a editar un registro

    ''' <summary>
    ''' Also used as the window caption. Busca adds the chosen date range to it, and BtnImprimir
    ''' passes it to the print routine.
    ''' </summary>
    Public Titulo As String = "CONSULTA" 'Título. Será el que aparezca como label "Título"

    ''' <summary>
    ''' Gates multiselect by cell click, marking rows "MODIFICADO" in CellEndEdit, and the
    ''' insert/update logic in RowLeave. When it is False, BtnVista reads "&amp;Ver".
    ''' </summary>
    Public PermitirModificar As Boolean = False 'Indica si se pueden modificar los datos. Valdrá true solo cuando esten disponibles todas las propiedades necesarias para ello ...

    ''' <summary>
    ''' Checked in RowLeave before a row without a key is passed to _InsertarFila. A refused insert
    ''' only shows a message.
    ''' </summary>
    Public PermitirAñadir As Boolean = False 'Indica si se permite añadir registros directamente al dar a la tecla enter en una fila en blanco

    ''' <summary>
    ''' Load sets DGV.ReadOnly to the opposite of this flag. Cell editing, and therefore
    ''' PermitirModificar's row tracking, only happens when deleting is allowed.
    ''' </summary>
    Public PermitirBorrar As Boolean = False 'Indica si se permite borrar registros 

    ''' <summary>
    ''' Marks rows copied into DGVdevuelta. SelectRowPulsandoEnCualquierSitioDeLaFila decides
    ''' between add and remove by comparing a row's back colour with this value.
    ''' </summary>
    Public ColorMutiSeleccion As Color 'Es el color que aparece cuando se selecciona una fila en el DGV

    Public CampoOrdenadoPor As String = "" 'Campo por el que está ordenado el sql principal

    ''' <summary>
    ''' Shows or hides BtnCeldaMas and BtnCeldaMenos together.
    ''' </summary>
    Public BotonesAltoFilaVisibles As Boolean = False 'Los botones de incrementar y disminuir tamaño de la fila del DGV serán visibles o no

    ''' <summary>
    ''' Only a request. Load shows the date panel only if the loaded result has a column whose name
    ''' matches CampoFecha ignoring case, and otherwise resets this flag to False.
    ''' </summary>
    Public PanelFechasVisibles As Boolean = False
    ''' <summary>
    ''' Written unchanged into the WHERE clause built by Busca. It must not be Nothing when
    ''' PanelFechasVisibles is True, because Load calls ToLower on it.
    ''' </summary>
    Public CampoFecha As String 'Campo de la tabla, cuyo valor coincinide con el de los DateTimePicker variable. Solo cuando PanelFechasVisibles=true
    ''' <summary>
    ''' 0 lets PrepararGrid size the width from the visible columns. Any positive value is used as
    ''' the width in pixels.
    ''' </summary>
    Public Ancho As Integer = 0 'Ancho de la pantalla
    ''' <summary>
    ''' 0 makes Load use the screen working height minus 48, or the parent form's client height
    ''' minus 120.
    ''' </summary>
    Public Alto As Integer = 0 'Alto de la pantalla
    ''' <summary>
    ''' Assigned straight to WindowState, so the FormWindowState numbering applies: 1 is Minimized
    ''' and 2 is Maximized. 0 leaves the designer state unchanged.
    ''' </summary>
    Public WindowsEstado As Integer = 0 'Estado del formulario, 1=maximizado, 2=minimizado, 0=normal
    ''' <summary>
    ''' Any negative value, the default included, places the form at the left edge (0). Arriba below
    ''' follows the same rule for the top.
    ''' </summary>
    Public Izquierda As Integer = -1
    Public Arriba As Integer = -1

    ''' <summary>
    ''' While True, the button is hidden and takes no place in the button row laid out by Load.
    ''' OcultarBotonImprimir below does the same for BtnImprimir.
    ''' </summary>
    Public OcultarBotonVista As Boolean = True
    Public OcultarBotonImprimir As Boolean = True

    ''' <summary>
    ''' Describes a caller-defined button. Load copies Visible, Text and Icono onto BtnProgramable.
    ''' CerrarCuandoClick makes a click close the form, and Pulsado is set on that click so the
    ''' caller can read it afterwards.
    ''' </summary>
    Public Structure EXTBotonProgramable
        Public Visible As Boolean
        Public Text As String
        Public Icono As Image
        Public CerrarCuandoClick As Boolean
        Public Pulsado As Boolean
    End Structure
    ''' <summary>
    ''' Multiplier applied to DGV.RowTemplate.Height in PrepararGrid when the result has rows. The
    ''' default 1 leaves the height unchanged.
    ''' </summary>
    Public AltoFilaInicial As Integer = 1
    Public BotonProgramable As EXTBotonProgramable
    Public BotonMultiSelect As EXTBotonProgramable

    ''' <summary>
    ''' PrepararGrid compares these lists and the Hashtables below with the lower-cased column name.
    ''' A column "Nombre" is matched only by the entry "nombre". CamposTotalizar is the exception:
    ''' Totalizar uses its names as given, and sums a name only if CamposOcultos, when set, contains
    ''' it.
    ''' </summary>
    Public CamposOcultos As List(Of String) = Nothing
    Public CamposBloqueados As List(Of String) = Nothing
    Public CamposTotalizar As List(Of String) = Nothing
    Public ValoresPredefinidos As Hashtable = Nothing
    Public TitulosColumnas As Hashtable = Nothing
    Public AnchosColumnas As Hashtable = Nothing
    Public EstilosColumnas As Hashtable = Nothing

    Public TextoAbuscar As String = "" 'Texto por el que buscar

    Public NoBuscarSiTextoAbuscarVacio As Boolean 'Si está activo, cuando se pulsa el botón búsqueda, NO se realiza la search si no hay texto a buscar

    ''' <summary>
    ''' Passed unchanged to claseBD.EjecutarConsulta on every load.
    ''' </summary>
    Public Property UsaCadenaCreaGestion As Boolean
    ''' <summary>
    ''' Must be assigned, even if empty, before the form loads, because Load reads its Count. Busca
    ''' checks each Value against the chosen filter: "CADENA" for Empieza and Contiene, "BOOLEAN"
    ''' for the two boolean filters, "NUMERO" for the four comparisons, and anything except
    ''' "BOOLEAN" for Igual and Distinto.
    ''' </summary>
    Public CamposEnLosQueBuscar As Dictionary(Of String, String) = Nothing 'Lista de los campos del DGV en los que se permite buscar.
    '                      Contiene el nombre de la columna (la clave) y su valor (SQL, CADENA, BOOLEAN, NUMERO). Si un campo llega de otra tabla, como clave se puede indicar "NOMBRETABLA.NOMBRECAMPO" y ya reconoce el prefijo

    Public BotonRetornaFila As Button  'Si se crea en el formulario llamante, en este formVistaH permite seleccionar la fila y retornarla a la aplicación llamante
    ''' <summary>
    ''' When set, Load creates DGVdevuelta with AllowUserToAddRows off, so Rows.Count - 1 is always
    ''' the row just added by the copy loops.
    ''' </summary>
    Public BotonRetornaDGV As Button  'Cuando se asigne se considera que es un multiselect y se devuelve en .DGVdevuelta
    ''' <summary>
    ''' Read by both BtnRetornaTexto and BtnRetornaDGV clicks. When True, the form closes after
    ''' their values are handed back.
    ''' </summary>
    Public SalirAlPulsarBotonRetorna As Boolean = False 'Si activo solo funciona con Retorna TEXTO 

    ''' <summary>
    ''' Its Text, Image and Tag (used as tooltip) are copied onto BtnRetornaTexto. CajaTextoRetorno
    ''' and ColumnaRetornoCajaTexto must then be set. The second box and column are optional and are
    ''' filled only when CajaTextoRetorno2 is not Nothing.
    ''' </summary>
    Public BotonCajaRetorno As Button  'Si se crea en el formulario llamante, en este formVistaH permite dado --> ColumnaRetorno --> agregar al contenido actual de la caja de texto
    Public CajaTextoRetorno As TextBox 'caja de texto que esta en el formulario llamante que se citará como propiedad retornaTexto
    Public ColumnaRetornoCajaTexto As String 'Nombre de la columna que dará valor al texto
    Public CajaTextoRetorno2 As TextBox 'caja de texto que esta en el formulario llamante que se citará como propiedad retornaTexto
    Public ColumnaRetornoCajaTexto2 As String 'Nombre de la columna que dará valor al texto

    Public EntrComilladoAutomatico As Boolean = False

    ''' <summary>
    ''' Output values. SeleccionOK becomes True only through BtnRetornarFila. FilaDevuelta holds the
    ''' grid's own row object, set either there or by BtnProgramable.
    ''' </summary>
    Public SeleccionOK As Boolean = False
    Public FilaDevuelta As DataGridViewRow

    ''' <summary>
    ''' Collects rows copied by index from DGV, through multiselect clicks, double-click, Enter or
    ''' BtnRetornaDGV.
    ''' </summary>
    Public DGVdevuelta As DataGridView
#End Region
#Region "LOCALES"
    ''' <summary>
    ''' Holds the query, its parameters and the result table tResp. CargarDatos, PrepararGrid,
    ''' Totalizar and the totals menu all read this same instance.
    ''' </summary>
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' Working copies of the query and parameters. Load sets them, Busca rewrites them, and
    ''' CargarDatos runs them.
    ''' </summary>
    Dim localComandoSql As String = ""
    Dim localListaParametros As Dictionary(Of String, Object) = Nothing
    ''' <summary>
    ''' True when the last row of tResp is the totals row added by Totalizar. The record count,
    ''' FormateaTotales and MenTotalizar all depend on it.
    ''' </summary>
    Dim formateaLineaTotales As Boolean = False
    ''' <summary>
    ''' Lower limit for BtnCeldaMenos. PrepararGrid replaces it with the height of the first loaded
    ''' row.
    ''' </summary>
    Dim AltoCeldasMinimo As Integer = 22


#End Region
#Region "CARGA INICIAL DEL DGV"


    'controla el salir del formulario, que se updatee, o se inserte, o se borre algo o ..... NO controla ANYADIR

    Public Property FechaDesde As Date = Now.ToShortDateString
    ''' <summary>
    ''' FechaDesde and FechaHasta default to today with no time part, through the string round trip.
    ''' Load copies them into the date pickers only when the date panel ends up visible.
    ''' </summary>
    Public Property FechaHasta As Date = Now.ToShortDateString
    Public Property SqlConFecha As Boolean = False
    ''' <summary>
    ''' Hides DateTimePicker2 on load, which makes Busca filter with a single "&gt;=" date instead
    ''' of BETWEEN.
    ''' </summary>
    Public Property OcultarFechaHasta As Boolean = False

    ''' <summary>
    ''' Flushes pending edits when the form closes. Each row tagged "MODIFICADO" has its tag cleared
    ''' first, then goes to _InsertarFila when its key is DBNull, or to _UpdateFila otherwise.
    ''' Unlike RowLeave, this does not check PermitirAñadir or treat a key of 0 as new.
    ''' </summary>
    Private Sub FrmVistaH_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'TRATA LAS FILAS QUE HAYAN PODIDO SER EDITADAS....
        Dim i As Integer
        If CampoClave.Trim <> "" Then

            For i = 0 To DGV.Rows.Count - 1
                If CStr(DGV.Rows(i).Tag) = "MODIFICADO" Then
                    DGV.Rows(i).Tag = ""
                    If IsDBNull(DGV.Rows(i).Cells(CampoClave).Value) Then
                        _InsertarFila(DGV.Rows(i))
                    Else
                        _UpdateFila(DGV.Rows(i))
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub FrmVistaH_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    End Sub

    ''' <summary>
    ''' Deferred reload. It shows PanUnMomento, lets it paint with DoEvents, and starts Timer1.
    ''' Timer1_Tick stops the timer, hides the panel and calls Busca. With no search text and no
    ''' date filter, Busca returns without reloading.
    ''' </summary>
    Public Sub Refrescar()
        Me.PanUnMomento.Visible = True
        Application.DoEvents()
        Me.Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs localComandoSql with localListaParametros and binds the result to DGV. It returns True
    ''' when a table came back, and False when the result is Nothing or an exception occurs; an
    ''' exception also shows a message and logs the query through SalvarError.
    ''' </summary>
    Private Function CargarDatos() As Boolean
        Try
            'carga el grid
            claseBD.comandoSql = localComandoSql
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros = localListaParametros
            claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, UsaCadenaCreaGestion, True)
            ' Cleared before each load so the flag only describes the table just fetched.
            formateaLineaTotales = False
            If Not IsNothing(claseBD.tResp) Then


                'totaliza?
                If Not IsNothing(CamposTotalizar) Then
                    ' The totals row is added to tResp before binding, so it shows up as the last
                    ' grid row.
                    If Totalizar() Then
                        formateaLineaTotales = True
                    End If
                End If

                DGV.DataSource = claseBD.tResp
                If formateaLineaTotales Then
                    ' The totals row is not counted. For example, 10 data rows plus the totals row
                    ' give Rows.Count 11, and the label reads "Total registros: 10".
                    SSlabTotalRegistros.Text = "Total registros: " & claseBD.tResp.Rows.Count - 1
                Else
                    SSlabTotalRegistros.Text = "Total registros: " & claseBD.tResp.Rows.Count
                End If
                Return True
            Else
                DGV.DataSource = Nothing
                SSlabTotalRegistros.Text = "Total registros: 0"
            End If
        Catch ex As Exception
            MsgBox("Error al cargar los datos", MsgBoxStyle.Critical)
            SalvarError("FormVistaH :: CargarDatos" & vbCrLf & localComandoSql & vbCrLf & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Styles the freshly bound grid. It requires claseBD.tResp to be loaded, and it assumes
    ''' DGV.Columns(i) is the column generated for tResp.Columns(i), in the same order. It also
    ''' works out the form width when Ancho is 0.
    ''' </summary>
    Private Sub PrepararGrid()

        'Estilizando el grid
        If claseBD.tResp.Rows.Count = 0 Then
            ' BtnVista is enabled only when there is at least one row to open.
            Me.BtnVista.Enabled = False
        Else
            Me.BtnVista.Enabled = True
        End If
        Me.DGV.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
        Me.DGV.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        If claseBD.tResp.Rows.Count > 0 Then
            ' The first row's natural height becomes the floor used by BtnCeldaMenos.
            AltoCeldasMinimo = Me.DGV.Rows(0).Height
            DGV.RowTemplate.Height = DGV.RowTemplate.Height * AltoFilaInicial
        End If


        Dim i As Integer
        Dim PixelsTotales As Integer = 0

        For i = 0 To claseBD.tResp.Columns.Count - 1
            DGV.Columns(i).DefaultCellStyle.ForeColor = Color.Black
            If claseBD.tResp.Columns(i).ColumnName = CampoClave Then
                DGV.Columns(i).DefaultCellStyle.BackColor = Color.Gold
                DGV.Columns(i).ReadOnly = True
            End If
            'si está fijado el ancho ...
            Try
                ' Each lookup sits in its own Try, so a missing or invalid entry leaves that
                ' column unchanged instead of stopping the loop.
                If Not IsNothing(AnchosColumnas) Then
                    Dim cn As String = claseBD.tResp.Columns(i).ColumnName.ToLower
                    If Not IsNothing(AnchosColumnas(cn)) Then
                        DGV.Columns(i).Width = AnchosColumnas(cn)
                    End If
                End If
            Catch ex As Exception
            End Try

            'cambiando el título a las columnas si es preciso
            If Not IsNothing(TitulosColumnas) Then
                Try
                    Dim cn As String = claseBD.tResp.Columns(i).ColumnName.ToLower
                    If Not IsNothing(TitulosColumnas(cn)) Then
                        DGV.Columns(i).HeaderText = TitulosColumnas(cn)
                    End If
                Catch ex As Exception
                End Try
            End If

            If Not CamposOcultos Is Nothing Then
                ' Hidden columns add no width to PixelsTotales further down.
                If CamposOcultos.Contains(claseBD.tResp.Columns(i).ColumnName.ToLower) Then DGV.Columns(i).Visible = False
            End If

            If CamposBloqueados IsNot Nothing Then
                If CamposBloqueados.Contains(claseBD.tResp.Columns(i).ColumnName.ToLower) Then
                    DGV.Columns(i).ReadOnly = True
                    DGV.Columns(i).DefaultCellStyle.BackColor = Color.LightGray
                End If
            End If

            'si está visible...
            If DGV.Columns(i).Visible Then
                'Alineando a la derecha las columnas numéricas ... siempre que estén visibles
                Select Case claseBD.tResp.Columns(i).DataType.ToString.ToLower
                    ' Numeric and boolean column types are right-aligned, but only for visible
                    ' columns.
                    Case "system.double", "system.single", "system.int64", "system.int32", "system.int16", "system.int", "system.boolean", "system.byte"
                        DGV.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End Select

                'sumando el ancho de las columnas visibles
                PixelsTotales += DGV.Columns(i).Width
            End If

            'formatos
            If Not IsNothing(EstilosColumnas) Then
                Try
                    Dim cn As String = claseBD.tResp.Columns(i).ColumnName.ToLower
                    ' A name missing from EstilosColumnas returns Nothing from the Hashtable,
                    ' which is assigned as the format.
                    DGV.Columns(i).DefaultCellStyle.Format = EstilosColumnas(cn)
                Catch ex As Exception
                End Try
            End If

        Next

        'presentando el formulario
        Dim contexto As Form

        ' Adds a fixed 90 pixels to the sum of visible column widths. For example, visible widths
        ' 100, 150 and 200 give 540. That is the form width if it is below the screen working
        ' width, or below the parent's client width when there is a parent form; otherwise the
        ' width is capped at that width minus 8 or minus 4.
        PixelsTotales = PixelsTotales + 90
        Try
            If Ancho > 0 Then
                Me.Width = Ancho
            Else
                contexto = Me.ParentForm
                If IsNothing(contexto) Then
                    If PixelsTotales < Screen.PrimaryScreen.WorkingArea.Width Then
                        Me.Width = PixelsTotales
                    Else
                        Me.Width = Screen.PrimaryScreen.WorkingArea.Width - 8
                    End If
                Else
                    If PixelsTotales < contexto.ClientSize.Width Then
                        Me.Width = PixelsTotales
                    Else
                        Me.Width = contexto.ClientSize.Width - 4
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "CARGA DEL FORMULARIO"

    ''' <summary>
    ''' The order of steps matters. Local copies and combos come first, then size and position, then
    ''' button layout, CargarDatos, the date panel check (which needs the loaded columns),
    ''' PrepararGrid (which needs the bound grid), and finally the initial search text.
    ''' </summary>
    Private Sub FrmVistaH_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Colours come from application settings and apply only to labels directly on the form, in
        ' PanelUp, and to labels and check boxes in PanFechas.
        Me.BackColor = My.Settings.ColorFormPrincipal

        Dim ControlActual As Control

        For Each ControlActual In Me.Controls
            If TypeOf ControlActual Is System.Windows.Forms.Label Then
                ControlActual.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ControlActual In PanelUp.Controls
            If TypeOf ControlActual Is System.Windows.Forms.Label Then
                ControlActual.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ControlActual In PanFechas.Controls
            If TypeOf ControlActual Is System.Windows.Forms.Label Or TypeOf ControlActual Is System.Windows.Forms.CheckBox Then
                ControlActual.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next


        'Cargando el combo de filtradores
        CbTipoFiltro.Items.Add("Empieza")
        CbTipoFiltro.Items.Add("Contiene")
        CbTipoFiltro.Items.Add("Igual")
        CbTipoFiltro.Items.Add("Distinto")
        CbTipoFiltro.Items.Add("Mayor")
        CbTipoFiltro.Items.Add("Menor")
        CbTipoFiltro.Items.Add("Mayor-igual")
        CbTipoFiltro.Items.Add("Menor-igual")
        CbTipoFiltro.Items.Add("Verdadero/Activo/Si")
        CbTipoFiltro.Items.Add("Falso/Inactivo/No")

        'Carga todas las propiedades públicas en locales para poder trabajar con ellas ...
        If String.IsNullOrEmpty(SqlStringInicial) Then
            ' SqlStringInicial takes priority for the first load only.
            localComandoSql = SqlString
        Else
            localComandoSql = SqlStringInicial
        End If
        localListaParametros = listaParametros

        Me.Text = Titulo
        Me.LabelTitulo.Text = Titulo

        If WindowsEstado > 0 Then
            Me.WindowState = WindowsEstado
        End If

        Dim contexto As Form
        Try
            If Alto > 0 Then
                Me.Height = Alto
            Else
                contexto = Me.ParentForm
                If IsNothing(contexto) Then
                    Me.Height = Screen.PrimaryScreen.WorkingArea.Height - 48
                Else
                    Me.Height = contexto.ClientSize.Height - 120
                End If
            End If
        Catch ex As Exception
        End Try

        If Izquierda >= 0 Then
            Me.Left = Izquierda
        Else
            Me.Left = 0
        End If
        If Arriba >= 0 Then
            Me.Top = Arriba
        Else
            Me.Top = 0
        End If


        ' Each KeyValuePair is added whole. DisplayMember "Key" shows the column name, and Busca
        ' reads SelectedItem back as a KeyValuePair to get both the column name and its type.
        If CamposEnLosQueBuscar.Count > 0 Then
            For Each elemento In CamposEnLosQueBuscar
                ComboBoxFiltro.Items.Add(elemento)
            Next
            ComboBoxFiltro.DisplayMember = "Key"
            ComboBoxFiltro.ValueMember = "Value"
            ComboBoxFiltro.SelectedIndex = 0

            ' The order of the CbTipoFiltro items above defines these indices. The item strings
            ' must also match the Case labels in Busca and ClausulaWhere exactly.
            CbTipoFiltro.SelectedIndex = filtroId
        Else
            ComboBoxFiltro.Visible = False
            CbTipoFiltro.Visible = False
        End If


        ' Kept off so the last grid row is always a data row or the totals row, which
        ' FormateaTotales and BtnUltimo rely on.
        DGV.AllowUserToAddRows = False

        If PermitirModificar = False Then
            BtnVista.Text = "&Ver"
        End If

        If SqlStringVista <> "" Then
            BtnVista.Text = "&Editar"
            BtnVista.Image = PicEditar.Image
        End If

        ' Deleting also unlocks editing of the whole grid. Key and CamposBloqueados columns stay
        ' read-only through PrepararGrid.
        If PermitirBorrar Then
            DGV.ReadOnly = False
            DGV.AllowUserToDeleteRows = True
            BtnBorrar.Visible = True
            If NombreTablaParaDelete = "" Then
                NombreTablaParaDelete = NombreTabla
            End If
        Else
            DGV.ReadOnly = True
            DGV.AllowUserToDeleteRows = False
            BtnBorrar.Visible = False
        End If

        'programable
        If BotonProgramable.Visible Then
            BtnProgramable.Text = BotonProgramable.Text
            BtnProgramable.Image = BotonProgramable.Icono
            BtnProgramable.Visible = True
        Else
            BtnProgramable.Visible = False
        End If

        'retorna a la app llamante una fila
        If Not IsNothing(BotonRetornaFila) Then
            BtnRetornarFila.Visible = True
            If Not BotonRetornaFila.Text = "" Then BtnRetornarFila.Text = BotonRetornaFila.Text
            If Not IsNothing(BotonRetornaFila.Image) Then BtnRetornarFila.Image = BotonRetornaFila.Image

            ' The caller's button Tag, when not empty, becomes the tooltip text.
            If CStr(BotonRetornaFila.Tag) <> "" Then
                ToolTip1.SetToolTip(BtnRetornarFila, BotonRetornaFila.Tag)
            End If
        Else
            BtnRetornarFila.Visible = False
        End If

        'retorna a la app llamante un array de filas, para seleccionar mas de una
        If Not IsNothing(BotonRetornaDGV) Then
            BotonRetornaDGV.Visible = True
            If Not BotonRetornaDGV.Text = "" Then BtnRetornaDGV.Text = BotonRetornaDGV.Text
            If Not IsNothing(BotonRetornaDGV.Image) Then BtnRetornaDGV.Image = BotonRetornaDGV.Image


            ' A new DGVdevuelta is created on every load, so rows collected in an earlier session
            ' of the same form object are not carried over.
            DGVdevuelta = New DataGridView
            DGVdevuelta.AllowUserToAddRows = False
            For Each columna As System.Windows.Forms.DataGridViewColumn In DGV.Columns
                DGVdevuelta.Columns.Add(columna.Name, columna.HeaderText)
            Next
        Else
            BtnRetornaDGV.Visible = False
        End If

        If Not IsNothing(BotonCajaRetorno) Then
            BtnRetornaTexto.Visible = True
            If Not BotonCajaRetorno.Text = "" Then BtnRetornaTexto.Text = BotonCajaRetorno.Text
            If Not IsNothing(BotonCajaRetorno.Image) Then BtnRetornaTexto.Image = BotonCajaRetorno.Image

            If CStr(BotonCajaRetorno.Tag) <> "" Then
                ToolTip1.SetToolTip(BtnRetornaTexto, BotonCajaRetorno.Tag)
            End If
        Else
            BtnRetornaTexto.Visible = False
        End If


        'Posando los botones que están visibles y si hace falta ocultandolos
        Dim leftTope As Integer
        Dim i As Integer

        ' Visible buttons are placed left to right after BtnBuscar with 4-pixel gaps. For example,
        ' BtnBuscar at Left 200 and Width 80 puts the next button at 284, and a visible BtnVista
        ' of width 90 pushes the following one to 378.
        leftTope = BtnBuscar.Left + BtnBuscar.Width + 4
        i = 0

        If OcultarBotonVista Then
            BtnVista.Visible = False
        Else
            BtnVista.Visible = True
            BtnVista.Left = leftTope
            leftTope = leftTope + BtnVista.Width + 4
        End If


        If OcultarBotonImprimir Then
            BtnImprimir.Visible = False
        Else
            BtnImprimir.Visible = True
            BtnImprimir.Left = leftTope
            leftTope = leftTope + BtnImprimir.Width + 4
        End If

        If PermitirBorrar Then
            BtnBorrar.Left = leftTope
            leftTope = leftTope + BtnBorrar.Width + 4
        End If

        ' The three return buttons share a single slot at the same Left, and the step uses
        ' BtnRetornaDGV's width.
        If BtnRetornaDGV.Visible Or BtnRetornarFila.Visible Or BtnRetornaTexto.Visible Then
            BtnRetornaDGV.Left = leftTope
            BtnRetornarFila.Left = leftTope
            BtnRetornaTexto.Left = leftTope
            leftTope = leftTope + BtnRetornaDGV.Width + 4
        End If

        BtnCeldaMas.Visible = BotonesAltoFilaVisibles
        BtnCeldaMenos.Visible = BotonesAltoFilaVisibles


        DGV.ContextMenuStrip = ContextMenuStrip1

        ' Data must be loaded here, before the date panel check and PrepararGrid below, since both
        ' read claseBD.tResp.
        CargarDatos()

        If PanelFechasVisibles Then
            Dim hayFecha As Boolean = False
            ' Looks for CampoFecha among the result columns, ignoring case. Without a match, the
            ' panel and the flag are both turned off.
            For i = 0 To claseBD.tResp.Columns.Count - 1
                If claseBD.tResp.Columns(i).ColumnName.ToLower = CampoFecha.ToLower Then
                    hayFecha = True
                    Exit For
                End If
            Next
            If hayFecha Then
                DateTimePicker1.Value = FechaDesde

                ' With the second date hidden, the first label reads "Fecha" and Busca filters
                ' with ">=" on the first date only.
                If OcultarFechaHasta Then
                    DateTimePicker2.Visible = False
                    LabFecha1.Text = "Fecha"
                Else
                    DateTimePicker2.Value = FechaHasta
                End If

                PanFechas.Visible = True
            Else
                PanelFechasVisibles = False
                PanFechas.Visible = False
            End If
        Else
            PanFechas.Visible = False
        End If

        PrepararGrid()

        If Not String.IsNullOrEmpty(cadenaBuscar) Then
            Me.TexBuscar.Text = cadenaBuscar
        End If

    End Sub

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        ' Returns without searching only when the search box is blank, the date panel is hidden
        ' and the date check box is unchecked. When the panel is visible but unchecked and the
        ' text is blank, Busca still runs but finds nothing to apply and returns.
        If TexBuscar.Text.Trim.Length = 0 And PanFechas.Visible = False And CkbFiltroFechas.Checked = False Then
            TexBuscar.Focus()
            Return
        End If

        Busca()

    End Sub

    Private Sub Busca()

        Me.Cursor = Cursors.WaitCursor

        Try
            ' parametros del combobox
            Dim filtroCombo As KeyValuePair(Of String, String) = ComboBoxFiltro.SelectedItem
            Dim tipoFiltro As String = CbTipoFiltro.SelectedItem
            Dim CampoAFiltrarEnLaBusqueda As String = filtroCombo.Key
            Dim bError As Boolean = False

            ' Validación previa para el error de filtradores
            Select Case tipoFiltro
                ' Rejects filter types that do not suit the field's declared type before any SQL
                ' is built. For example, "Mayor" on a "CADENA" field shows a message and stops.
                Case "Empieza", "Contiene"
                    If filtroCombo.Value <> "CADENA" Then bError = True

                Case "Verdadero/Activo/Si", "Falso/Inactivo/No"
                    If filtroCombo.Value <> "BOOLEAN" Then bError = True

                Case "Mayor", "Menor", "Mayor-igual", "Menor-igual"
                    If filtroCombo.Value <> "NUMERO" Then bError = True

                Case "Igual", "Distinto"
                    If filtroCombo.Value = "BOOLEAN" Then bError = True

            End Select
            If bError Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("No está indicado el tipo de filtro para el campo a filtrar seleccionado.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return
            End If

            ' A fresh dictionary for every search, so parameters from the caller or an earlier
            ' search never mix in.
            localListaParametros = New Dictionary(Of String, Object)
            Dim p As Integer = 1

            Dim AplicarFiltro As Boolean = False

            'Si se ha indicado filtrado con fechas y se incluyen
            If PanFechas.Visible = True And CkbFiltroFechas.Checked = True Then
                ' The date filter restarts from SqlString. With CampoFecha "fecha" and both
                ' pickers visible, the query gets " WHERE (fecha BETWEEN @p1 AND @p2)", with both
                ' values reduced to date only through ToShortDateString and CDate, and p moves on
                ' to 3.
                localComandoSql = SqlString
                If DateTimePicker1.Visible And DateTimePicker2.Visible Then
                    localComandoSql &= String.Format(" WHERE ({0} BETWEEN @p{1} AND @p{2})", CampoFecha, p, p + 1)
                    localListaParametros.Add(String.Format("@p{0}", p), CDate(DateTimePicker1.Value.ToShortDateString))
                    localListaParametros.Add(String.Format("@p{0}", p + 1), CDate(DateTimePicker2.Value.ToShortDateString))
                    p += 2
                Else
                    ' With only the first picker visible, the filter has a lower bound only: "
                    ' WHERE (fecha>=@p1)", and p becomes 2.
                    localComandoSql &= String.Format(" WHERE ({0}>=@p{1})", CampoFecha, p)
                    localListaParametros.Add(String.Format("@p{0}", p), CDate(DateTimePicker1.Value.ToShortDateString))
                    p += 1
                End If


                AplicarFiltro = True
            End If


            'Si se quiere filtrar por un campo y se ha indicado texto a buscar
            If TexBuscar.Text.Trim.Length > 0 Then

                'Obteniendo el where de la búsueda
                Dim TextoWherePrb() As String = ClausulaWhere(CbTipoFiltro.SelectedItem, TexBuscar.Text)
                ' The operator and the parameter value come from ClausulaWhere. For field
                ' "nombre", "Contiene" and text "ana", the result is " WHERE (nombre LIKE @p1)"
                ' with @p1 = "%ana%". After a BETWEEN date filter it becomes " AND (nombre LIKE
                ' @p3)".
                Dim OperadorDeWhere As String = TextoWherePrb(0)
                Dim ValorBuscar As String = TextoWherePrb(1)

                If PanFechas.Visible = True And CkbFiltroFechas.Checked = True Then
                    localComandoSql &= String.Format(" AND ({0} {1} @p{2})", CampoAFiltrarEnLaBusqueda, OperadorDeWhere, p.ToString)
                Else
                    localComandoSql = SqlString
                    localComandoSql &= String.Format(" WHERE ({0} {1} @p{2})", CampoAFiltrarEnLaBusqueda, OperadorDeWhere, p.ToString)
                End If
                ' The value is always a string; the boolean filters send "True" or "False".
                localListaParametros.Add(String.Format("@p{0}", p.ToString), ValorBuscar)

                AplicarFiltro = True
            End If

            'Si hay algo por lo que buscar ...
            If AplicarFiltro = False Then
                ' Nothing to filter by, so the grid keeps its current data.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            ' Reloads with the new query, then colours the totals row again, since a new table
            ' replaces the old one.
            CargarDatos()

            FormateaTotales()

            If claseBD.tResp.Rows.Count = 0 Then
                BtnVista.Enabled = False
            Else
                BtnVista.Enabled = True
            End If

            ' The caption follows which pickers are visible, not whether CkbFiltroFechas is
            ' checked.
            If DateTimePicker1.Visible = True Then
                If DateTimePicker2.Visible = True Then
                    Me.Text = Titulo & " desde " & DateTimePicker1.Value.ToShortDateString & " hasta " & DateTimePicker2.Value.ToShortDateString
                Else
                    Me.Text = Titulo & " dia " & DateTimePicker1.Value.ToShortDateString
                End If
            Else
                Me.Text = Titulo
            End If

            DGV.Focus()
        Catch ex As Exception
            MessageBox.Show("Se ha producido un error al buscar.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SalvarError("FormVistaH :: Busca" & vbCrLf & localComandoSql & vbCrLf & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Turns a filter name into a SQL operator and a parameter value, returned as {operator,
    ''' value}. The LIKE cases add % wildcards ("Empieza" with "ana" gives "ana%"), the boolean
    ''' cases ignore the text and return "True" or "False", and an unknown name returns two empty
    ''' strings.
    ''' </summary>
    Private Function ClausulaWhere(tipo As String, whereBuscar As String) As String()
        Dim opercador As String = ""
        Dim valorDevuelto As String = ""

        Select Case tipo
            Case "Empieza"
                opercador = "LIKE"
                valorDevuelto = String.Format("{0}%", whereBuscar)
            Case "Contiene"
                opercador = "LIKE"
                valorDevuelto = String.Format("%{0}%", whereBuscar)
            Case "Igual"
                opercador = "="
                valorDevuelto = whereBuscar
            Case "Distinto"
                opercador = "<>"
                valorDevuelto = whereBuscar
            Case "Mayor"
                opercador = ">"
                valorDevuelto = whereBuscar
            Case "Menor"
                opercador = "<"
                valorDevuelto = whereBuscar
            Case "Mayor-igual"
                opercador = ">="
                valorDevuelto = whereBuscar
            Case "Menor-igual"
                opercador = "<="
                valorDevuelto = whereBuscar
            Case "Verdadero/Activo/Si"
                opercador = "="
                valorDevuelto = "True"
            Case "Falso/Inactivo/No"
                opercador = "="
                valorDevuelto = "False"
        End Select

        Return {opercador, valorDevuelto}
    End Function

    Private Sub FrmVistaH_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' Keeps PanUnMomento centred. For example, a form width of 800 and a panel width of 200 give
    ''' Left 300. The minimized state is skipped.
    ''' </summary>
    Private Sub FrmVistaH_Resize(sender As Object, e As EventArgs) Handles Me.Resize


        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        PanUnMomento.Left = (Me.Width - PanUnMomento.Width) / 2
        PanUnMomento.Top = (Me.Height - PanUnMomento.Height) / 2
    End Sub

    Private Sub FrmVistaH_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Colours the totals row once the form is on screen, and puts focus in TexBuscar so typing
        ' goes straight into the search.
        FormateaTotales()

        TexBuscar.Focus()
    End Sub

    ''' <summary>
    ''' When the last grid row is the totals row, it is made read-only and only its non-empty cells
    ''' (the totalled columns) are painted light steel blue. It relies on AllowUserToAddRows being
    ''' off, so Rows.Count - 1 is that row.
    ''' </summary>
    Private Sub FormateaTotales()
        Dim i As Integer

        If formateaLineaTotales Then
            i = DGV.Rows.Count - 1

            With DGV.Rows(i)
                .ReadOnly = True
                For Each celda As DataGridViewCell In .Cells
                    If Not IsDBNull(celda.Value) AndAlso celda.Value IsNot Nothing Then celda.Style.BackColor = Color.LightSteelBlue
                Next
            End With
        End If
    End Sub

#End Region

#Region "EVENTOS DEL TEXTBOX DE BÚSQUEDA"

    Private Sub TexBuscar_GotFocus(sender As Object, e As EventArgs) Handles TexBuscar.GotFocus
        ' TexBuscar stays yellow while it has focus; LostFocus sets it back to white.
        TexBuscar.BackColor = Color.Yellow
    End Sub


    Private Sub TexBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles TexBuscar.KeyDown
        ' Enter searches through BtnBuscar, so the blank-input check there also applies. KeyPress
        ' then suppresses the Enter character.
        If e.KeyCode = Keys.Enter Then
            BtnBuscar.PerformClick()
        End If
    End Sub
#End Region

#Region "DOBLE CLICK en DGV"
    ''' <summary>
    ''' Returns the current row and closes. Closing runs FormClosing, which still flushes rows
    ''' tagged "MODIFICADO" before the caller reads FilaDevuelta.
    ''' </summary>
    Private Sub BtnRetornarFila_Click(sender As Object, e As EventArgs) Handles BtnRetornarFila.Click
        If DGV.CurrentRow IsNot Nothing Then
            SeleccionOK = True
            FilaDevuelta = DGV.CurrentRow
            Me.Close()
        End If
    End Sub

#End Region

    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellClick
        ' Click-to-multiselect works only when the grid is editable and PermitirModificar is on.
        ' Column index -1 (the row header) is left to DGV_RowHeaderMouseClick.
        If DGV.ReadOnly = True Then Exit Sub
        If Not PermitirModificar Then Exit Sub

        If e.ColumnIndex < 0 Then Exit Sub

        SelectRowPulsandoEnCualquierSitioDeLaFila(e.RowIndex)
    End Sub

    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick

        ' A double-click runs every enabled return action in order: append text to the caller's
        ' boxes, return the row (which closes the form), then copy the row into DGVdevuelta.
        If BtnRetornaTexto.Visible Then
            CajaTextoRetorno.Text &= CStr(DGV.CurrentRow.Cells(ColumnaRetornoCajaTexto).Value) & vbCrLf
            If Not IsNothing(CajaTextoRetorno2) Then
                CajaTextoRetorno2.Text &= CStr(DGV.CurrentRow.Cells(ColumnaRetornoCajaTexto2).Value) & vbCrLf
            End If
        End If


        If BtnRetornarFila.Visible Then 'que hace lo mismo que lo anterior, pero con llamada a 
            BtnRetornarFila.PerformClick()
        End If


        ' Copies the current row's cells by index into a new DGVdevuelta row, then clears the grid
        ' selection.
        If BtnRetornaDGV.Visible Then
            DGVdevuelta.Rows.Add()
            Dim i As Integer = DGVdevuelta.Rows.Count - 1
            Dim c As Integer
            For c = 0 To DGV.CurrentRow.Cells.Count - 1
                DGVdevuelta.Rows(i).Cells(c).Value = DGV.CurrentRow.Cells(c).Value
                For Each x As DataGridViewRow In DGV.SelectedRows
                    x.Selected = False
                Next
            Next
        End If

    End Sub

#Region "BOTÓN VISTA"
    ''' <summary>
    ''' Opens a related form for the current row based on verRegistroSeleccionado. The query has to
    ''' supply the column names each case reads. New or uncommitted rows are skipped without a
    ''' message.
    ''' </summary>
    Private Sub BtnVista_Click(sender As Object, e As EventArgs) Handles BtnVista.Click

        If IsNothing(DGV.CurrentRow) Then
            MessageBox.Show("No ha seleccionado fila alguna.", "Acceder al registro", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        If Not (DGV.CurrentRow.IsNewRow Or DGV.IsCurrentRowDirty) Then
            Select Case verRegistroSeleccionado
                Case "CITA"
                    Me.Cursor = Cursors.WaitCursor
                    ' Requires the columns FECHA (convertible to a date) and C_Medico.
                    AbrirFormularioAgenda(CDate(DGV.CurrentRow.Cells("FECHA").Value), DGV.CurrentRow.Cells("C_Medico").Value, False)
                    Me.Cursor = Cursors.Default

                Case "PACIENTE"
                    Me.Cursor = Cursors.WaitCursor
                    ' Opens FormPaciente as an MDI child of FormMain, using the row's cp column.
                    Dim frmPaciente As New FormPaciente
                    frmPaciente.MdiParent = FormMain
                    frmPaciente.ClasePaciente.EntidadPaciente.PacienteCp = DGV.CurrentRow.Cells("cp").Value
                    frmPaciente.ModoCaptura = False
                    frmPaciente.Show()
                    Me.Cursor = Cursors.Default

                Case "FOTO"
                    Me.Cursor = Cursors.WaitCursor

                    ' Needs the columns cp, paciente, tabla, id_imagen, especialidadid and
                    ' descripcion. Lado is passed as an empty string.
                    Dim patrón As String = "" 'NO ESTOY MODIFICANDO LA PATRON
                    Dim frmImagenes As New FormImagenes
                    frmImagenes.Lado = patrón
                    frmImagenes.pacienteCp = DGV.CurrentRow.Cells("cp").Value
                    frmImagenes.pacienteNombre = DGV.CurrentRow.Cells("paciente").Value
                    frmImagenes.TABLA = DGV.CurrentRow.Cells("tabla").Value
                    frmImagenes.TablaDescripcion = DGV.CurrentRow.Cells("tabla").Value 'La tabla FOTOS solo usa una descripción, no sub_cuestionarios por eso uso en tabla el nombre de la tabla también
                    frmImagenes.imagenPrecargar = DGV.CurrentRow.Cells("id_imagen").Value
                    frmImagenes.especialidadId = DGV.CurrentRow.Cells("especialidadid").Value
                    frmImagenes.especialidad = DGV.CurrentRow.Cells("descripcion").Value
                    frmImagenes.Show()
                    frmImagenes.BringToFront()
                    Me.Cursor = Cursors.Default

                Case "PROCESO"
                    Me.Cursor = Cursors.WaitCursor
                    Dim procesoFrm As New FormProceso
                    ' The child form's Name joins pacienteid, especialidadid and id with no
                    ' separator. For example, 12, 3 and 45 give "Proceso12345".
                    procesoFrm.Name = String.Format("Proceso{0}{1}{2}", CStr(DGV.CurrentRow.Cells("pacienteid").Value), CStr(DGV.CurrentRow.Cells("especialidadid").Value), CInt(DGV.CurrentRow.Cells("id").Value).ToString)
                    procesoFrm.especialidadId = DGV.CurrentRow.Cells("especialidadid").Value
                    procesoFrm.especialidad = DGV.CurrentRow.Cells("descripcion").Value
                    procesoFrm.pacienteId = DGV.CurrentRow.Cells("pacienteid").Value
                    procesoFrm.pacienteNombre = DGV.CurrentRow.Cells("paciente").Value
                    ' fechan must hold a date. It gives both the age string from CalculaEdad and
                    ' the birth year.
                    Dim fn As Date = DGV.CurrentRow.Cells("fechan").Value
                    Dim pacienteEdad As String = CalculaEdad(fn.ToShortDateString)
                    procesoFrm.pacienteEdad = pacienteEdad
                    ' The four alert columns are passed under keys 1 to 4.
                    Dim alertasTemp As Hashtable = New Hashtable
                    alertasTemp.Add(1, CStr(DGV.CurrentRow.Cells("alerta1").Value))
                    alertasTemp.Add(2, CStr(DGV.CurrentRow.Cells("alerta2").Value))
                    alertasTemp.Add(3, CStr(DGV.CurrentRow.Cells("alerta3").Value))
                    alertasTemp.Add(4, CStr(DGV.CurrentRow.Cells("alerta4").Value))
                    procesoFrm.pacienteAlertas = alertasTemp
                    procesoFrm.pacienteDNI = DGV.CurrentRow.Cells("nif").Value
                    procesoFrm.pacienteAnyoNacimiento = fn.Year
                    procesoFrm.procesoId = CInt(DGV.CurrentRow.Cells("id").Value)
                    procesoFrm.MdiParent = FormMain
                    procesoFrm.Show()
                    Me.Cursor = Cursors.Default
            End Select
        End If

    End Sub

#End Region

#Region "DOBLE CLICK en LA CABECERA DE FILA DEL DGV"
    Private Sub DGV_RowHeaderMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.RowHeaderMouseDoubleClick
        ' PerformClick raises Click only when the button can be selected, so when BtnRetornarFila
        ' is hidden this does nothing.
        BtnRetornarFila.PerformClick() 'que hace lo mismo que lo anterior, pero con llamada a 
    End Sub
#End Region

#Region "UPDATE FILA"
    'Actualiza la fila en la bd, a partir de los datos obtenido en la fila del DGV 
    Private Sub _UpdateFila(ByVal fila As DataGridViewRow)
        ' NO ESTÁ PREPARADO PARA LA ACTUALIZACIÓN AUTOMÁTICA. Para probarla debes preparar la rutina

    End Sub
#End Region

#Region " EVENTO CADA VEZ QUE SE MODIFICA UNA UNIDAD"
    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit

        ' The tag is what RowLeave and FormClosing check before inserting or updating.
        If PermitirModificar Then DGV.Rows(e.RowIndex).Tag = "MODIFICADO"

    End Sub
#End Region

#Region "CAMBIO DE ANCHO DE UNA COLUMNA"
    Private Sub DGV_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DGV.ColumnWidthChanged
        Dim DGVColumnOK As DataGridViewColumn
        DGVColumnOK = e.Column

    End Sub
#End Region

#Region "CAMBIO DE FILA ..TODOS LOS VALORES cABIADOS PERMITEN SU ENSEÑANZA DETRÁS"

    ''' <summary>
    ''' Acts only on a row tagged "MODIFICADO" and clears the tag first, so a refused insert is not
    ''' tried again when the form closes. A grid Tag of "NUEVA" or a key that is DBNull or 0 leads
    ''' to _InsertarFila, if PermitirAñadir; any other key leads to _UpdateFila. CInt on the key
    ''' means the key column must be numeric.
    ''' </summary>
    Private Sub DGV_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.RowLeave

        If PermitirModificar = False Then Exit Sub

        If CStr(DGV.Rows(e.RowIndex).Tag) = "MODIFICADO" Then
            DGV.Rows(e.RowIndex).Tag = ""
            If CStr(Me.DGV.Tag) = "NUEVA" Then
                If Not PermitirAñadir Then
                    MsgBox("Esta ventana esta configurada para no permitir añadir registros", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                _InsertarFila(DGV.Rows(e.RowIndex))
                ' Clears the grid-level "NUEVA" flag so the next modified row is judged by its
                ' key.
                DGV.Tag = ""
            Else
                If IsDBNull(DGV.Rows(e.RowIndex).Cells(CampoClave).Value) Or CInt(DGV.Rows(e.RowIndex).Cells(CampoClave).Value) = 0 Then
                    If Not PermitirAñadir Then
                        MsgBox("Esta ventana esta configurada para no permitir añadir registros", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                    _InsertarFila(DGV.Rows(e.RowIndex))
                Else
                    If Not PermitirModificar Then
                        MsgBox("Esta ventana esta configurada para no permitir modificar registros", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                    _UpdateFila(DGV.Rows(e.RowIndex))
                End If
            End If

        End If

    End Sub
#End Region

#Region "EVENTOS DEL TEXTBOX DE BÚSQUEDA"


    Private Sub TexBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TexBuscar.KeyPress

        ' Swallows the Enter character so it is not typed into the box; KeyDown already started
        ' the search.
        If e.KeyChar = Chr(13) Then e.Handled = True

    End Sub

    Private Sub TexBuscar_LostFocus(sender As Object, e As EventArgs) Handles TexBuscar.LostFocus
        TexBuscar.BackColor = Color.White
    End Sub
#End Region

#Region "SELECCIONA UNA FILA DEL DGV PULSANDO EN CUALQUIER SITIO DE ELLA"
    ''' <summary>
    ''' Toggles one row in or out of DGVdevuelta. It does nothing unless DGVdevuelta exists, which
    ''' requires BotonRetornaDGV. A row not yet coloured is copied and painted with
    ''' ColorMutiSeleccion. A coloured row gets the default colour back and the first DGVdevuelta
    ''' row with the same CampoClave text is removed, so CampoClave must also name a DGVdevuelta
    ''' column.
    ''' </summary>
    Private Sub SelectRowPulsandoEnCualquierSitioDeLaFila(IndiceFila As Integer)
        If IndiceFila = -1 Then Exit Sub 'si no fuera esto, al hacer click en bordes y otras cosas entra AQUI

        If IsNothing(DGVdevuelta) Then Exit Sub

        If IsNothing(ColorMutiSeleccion) Then Exit Sub


        If DGV.Rows(IndiceFila).DefaultCellStyle.BackColor <> ColorMutiSeleccion Then
            DGVdevuelta.Rows.Add()
            Dim i As Integer = DGVdevuelta.Rows.Count - 1
            Dim c As Integer
            For c = 0 To DGV.Rows(IndiceFila).Cells.Count - 1
                DGVdevuelta.Rows(i).Cells(c).Value = DGV.Rows(IndiceFila).Cells(c).Value
            Next
            ' The normal selection is cleared so only the back colour shows which rows are marked.
            DGV.Rows(IndiceFila).Selected = False
            DGV.Rows(IndiceFila).DefaultCellStyle.BackColor = ColorMutiSeleccion
        Else
            DGV.Rows(IndiceFila).DefaultCellStyle.BackColor = DGV.DefaultCellStyle.BackColor
            'buscando la fila en el DGVdevuelta y borrarla 
            For i = 0 To DGVdevuelta.Rows.Count - 1
                If CStr(DGVdevuelta.Rows(i).Cells(CampoClave).Value) = CStr(DGV.Rows(IndiceFila).Cells(CampoClave).Value) Then
                    DGVdevuelta.Rows.RemoveAt(i)
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

    Private Sub BtnProgramable_Click(sender As Object, e As EventArgs) Handles BtnProgramable.Click
        ' Without CerrarCuandoClick, clicking does nothing here. With it, the caller finds Pulsado
        ' True and FilaDevuelta set to the current row after the form closes.
        If BotonProgramable.CerrarCuandoClick Then
            BotonProgramable.Pulsado = True
            FilaDevuelta = DGV.CurrentRow
            Close()
        End If
    End Sub

    Private Sub DGV_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.RowHeaderMouseClick
        ' Unlike DGV_CellClick, header clicks toggle multiselect without checking ReadOnly or
        ' PermitirModificar.
        If e.RowIndex < 0 Then Exit Sub

        SelectRowPulsandoEnCualquierSitioDeLaFila(e.RowIndex)
    End Sub


#Region "INSERCIÓN FILA"
    'Inserta la fila en la bd, a partir de los datos obtenido en la fila del DGV 
    Private Sub _InsertarFila(ByVal fila As DataGridViewRow)


    End Sub
#End Region
#Region "BORRADO DE UNA FILA"
    'Borra la fila en la base de datos

    Private Sub DGV_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DGV.UserDeletingRow
        ' Builds the confirmation text from whichever of the first three columns are visible. Each
        ' one is in its own Try, so a grid with fewer columns still gets a message. For example,
        ' hidden column 0, "12" and "Ana" give "¿Borrar  12 Ana?".
        Dim s As String = ""

        Try
            If DGV.Columns(0).Visible Then s &= " " & CStr(DGV.CurrentRow.Cells(0).Value)
        Catch Excep As Exception
        End Try
        Try
            If DGV.Columns(1).Visible Then s &= " " & CStr(DGV.CurrentRow.Cells(1).Value)
        Catch Excep As Exception
        End Try
        Try
            If DGV.Columns(2).Visible Then s &= " " & CStr(DGV.CurrentRow.Cells(2).Value)
        Catch Excep As Exception
        End Try


        If MsgBox("¿Borrar " & s & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar borrado") = MsgBoxResult.No Then
            ' Answering No cancels the grid's own row removal.
            e.Cancel = True
            Exit Sub
        End If

        ' The key is read from the row being deleted (e.Row), which may differ from CurrentRow
        ' used for the message.
        _DeleteFila(e.Row.Cells(CampoClave).Value)
    End Sub
    ''' <summary>
    ''' Receives the CampoClave value of the row the user confirmed for deletion.
    ''' </summary>
    Private Sub _DeleteFila(ByVal Id As Object)
    End Sub
#End Region

#Region "AÑADIR FILA"

    Private Sub DGV_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DGV.UserAddedRow
        ' Read by RowLeave to route the next modified row to _InsertarFila, whatever its key.
        Me.DGV.Tag = "NUEVA"
    End Sub

#End Region

    ''' <summary>
    ''' Shared by five navigation buttons, told apart by Name. The target cell is in the first
    ''' visible column among the first three; if none of those is visible, i keeps its default 0.
    ''' </summary>
    Private Sub BtnSiguiente_Click(sender As Object, e As EventArgs) Handles BtnSiguiente.Click, BtnPrevio.Click, BtnPrimero.Click, BtnUltimo.Click, BtnAñadir.Click
        Dim i As UShort
        Try
            If DGV.Columns(0).Visible Then
                i = 0
            ElseIf DGV.Columns(1).Visible Then
                i = 1
            ElseIf DGV.Columns(2).Visible Then
                i = 2
            End If
        Catch excep As Exception
            ' Reached when the grid has fewer columns than the index being checked.
            MsgBox("No hay columnas visibles")
            Return
        End Try

        Select Case CType(sender, Button).Name
            Case "BtnSiguiente"
                Try
                    ' Moving past the last or before the first row throws an index error that is
                    ' swallowed, so the cursor simply stays put.
                    DGV.CurrentCell = DGV.Rows(DGV.CurrentCell.RowIndex + 1).Cells(i)
                Catch ex As Exception
                End Try
            Case "BtnPrevio"
                Try
                    DGV.CurrentCell = DGV.Rows(DGV.CurrentCell.RowIndex - 1).Cells(i)
                Catch ex As Exception
                End Try
            Case "BtnPrimero"
                Try
                    DGV.CurrentCell = DGV.Rows(0).Cells(i)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Case "BtnUltimo"
                Try
                    ' With AllowUserToAddRows on, the last row is the empty new-row placeholder,
                    ' so the last data row is Count - 2.
                    If DGV.AllowUserToAddRows Then
                        DGV.CurrentCell = DGV.Rows(DGV.Rows.Count - 2).Cells(i)
                    Else
                        DGV.CurrentCell = DGV.Rows(DGV.Rows.Count - 1).Cells(i)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Case "BtnAñadir"
                Try
                    If DGV.AllowUserToAddRows Then
                        DGV.CurrentCell = DGV.Rows(DGV.Rows.Count - 1).Cells(i)
                    Else
                        DGV.CurrentCell = DGV.Rows(DGV.Rows.Count).Cells(i)
                    End If

                    DGV.BeginEdit(False)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
        End Select
    End Sub

#Region "CONTROL DE ERROR DE TIPO EN LAS CELDAS"
    Private Sub DGV_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DGV.DataError
        ' Shows the column header and the conversion message when a cell value does not match its
        ' column type.
        MsgBox("Error en la columna: " & DGV.Columns(e.ColumnIndex).HeaderText & "." & vbCrLf & e.Exception.Message, MsgBoxStyle.Critical, "Atención error")
    End Sub
#End Region

#Region "CONTROL DE TECLAS"

    ''' <summary>
    ''' Draws the label text in the top-left corner of the button each time it paints.
    ''' BtnRetornarFila and BtnBuscar below get "F4" and "F5" the same way.
    ''' </summary>
    Private Sub BtnVista_Paint(sender As Object, e As PaintEventArgs) Handles BtnVista.Paint
        'Buscar
        e.Graphics.DrawString("F3", New Font("tahoma", 8, FontStyle.Regular), Brushes.Black, 2, 2)
    End Sub

    Private Sub BtnCoger_Paint(sender As Object, e As PaintEventArgs) Handles BtnRetornarFila.Paint
        'Cargar, Coger
        e.Graphics.DrawString("F4", New Font("tahoma", 8, FontStyle.Regular), Brushes.Black, 2, 2)
    End Sub

    Private Sub BtnBuscar_Paint(sender As Object, e As PaintEventArgs) Handles BtnBuscar.Paint
        'Buscar
        e.Graphics.DrawString("F5", New Font("tahoma", 8, FontStyle.Regular), Brushes.Black, 2, 2)
    End Sub

    Private Sub DGV_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DGV.RowPostPaint

    End Sub

    Private Sub BtnCajaRetorno_Click(sender As Object, e As EventArgs) Handles BtnRetornaTexto.Click

        ' Appends the return column of every selected row to the caller's box, one value per line,
        ' and deselects each row. With nothing selected, only a message is shown.
        If DGV.SelectedRows.Count > 0 Then
            For Each x As DataGridViewRow In DGV.SelectedRows
                CajaTextoRetorno.Text &= CStr(x.Cells(ColumnaRetornoCajaTexto).Value) & vbCrLf
                If Not IsNothing(CajaTextoRetorno2) Then
                    CajaTextoRetorno2.Text &= CStr(x.Cells(ColumnaRetornoCajaTexto2).Value) & vbCrLf
                End If
                x.Selected = False
            Next
            If SalirAlPulsarBotonRetorna Then Me.Close()
        Else
            MsgBox("Debe seleccionar al menos una línea", MsgBoxStyle.Critical, "Atención")
        End If
    End Sub


    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown

        ' Enter repeats the double-click actions: append text, return the current row, copy it
        ' into DGVdevuelta.
        If e.KeyCode = Keys.Enter Then
            If BtnRetornaTexto.Visible Then
                CajaTextoRetorno.Text &= CStr(DGV.CurrentRow.Cells(ColumnaRetornoCajaTexto).Value) & vbCrLf
                If Not IsNothing(CajaTextoRetorno2) Then
                    CajaTextoRetorno2.Text &= CStr(DGV.CurrentRow.Cells(ColumnaRetornoCajaTexto2).Value) & vbCrLf
                End If
            End If

            If BtnRetornarFila.Visible Then 'que hace lo mismo que lo anterior, pero con llamada a 
                BtnRetornarFila.PerformClick()
            End If

            If BtnRetornaDGV.Visible Then
                DGVdevuelta.Rows.Add()
                Dim i As Integer = DGVdevuelta.Rows.Count - 1
                Dim c As Integer
                For c = 0 To DGV.CurrentRow.Cells.Count - 1
                    DGVdevuelta.Rows(i).Cells(c).Value = DGV.CurrentRow.Cells(c).Value
                    For Each x As DataGridViewRow In DGV.SelectedRows
                        x.Selected = False
                    Next
                Next
            End If

        End If


    End Sub

    Private Sub BtnCeldaMenos_Click(sender As Object, e As EventArgs) Handles BtnCeldaMas.Click, BtnCeldaMenos.Click

        ' Every row gets one new height taken from the first row: half for BtnCeldaMenos, never
        ' below AltoCeldasMinimo, and double for BtnCeldaMas. For example, a first row of 88 with
        ' a minimum of 22 becomes 44; a first row of 30 would halve to 15 and is raised to 22.
        If claseBD.tResp.Rows.Count = 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Dim h As Integer

        If CType(sender, Button).Name = "BtnCeldaMenos" Then
            h = DGV.Rows(0).Height / 2
            If h < AltoCeldasMinimo Then h = AltoCeldasMinimo
        Else
            h = DGV.Rows(0).Height * 2
        End If

        For Each fila As DataGridViewRow In DGV.Rows
            fila.Height = h
        Next

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnRetonarDGV_Click(sender As Object, e As EventArgs) Handles BtnRetornaDGV.Click
        ' Copies every selected row into DGVdevuelta and paints it with ColorMutiSeleccion. The
        ' cells are set directly here instead of through a click, so
        ' SelectRowPulsandoEnCualquierSitioDeLaFila is not triggered. With nothing selected, the
        ' form closes and the caller gets DGVdevuelta as the earlier clicks built it.
        If DGV.SelectedRows.Count > 0 Then
            For Each x As DataGridViewRow In DGV.SelectedRows
                DGVdevuelta.Rows.Add()
                Dim i As Integer = DGVdevuelta.Rows.Count - 1
                Dim c As Integer
                For c = 0 To x.Cells.Count - 1
                    DGVdevuelta.Rows(i).Cells(c).Value = x.Cells(c).Value
                Next
                x.Selected = False
                x.DefaultCellStyle.BackColor = ColorMutiSeleccion
            Next
            If SalirAlPulsarBotonRetorna Then Me.Close()
        Else
            Me.Close()
        End If
        If SalirAlPulsarBotonRetorna Then Me.Close()

        'hecho así para que no llame al selectRowPulsandoEnCualquierSitioDeLaFila y no toque las filas
    End Sub


#End Region

    Private Sub LabFecha2_Click(sender As Object, e As EventArgs) Handles LabFecha2.Click
        ' Toggles the second picker and its label, which switches Busca between BETWEEN and a
        ' single ">=" date.
        If DateTimePicker2.Visible Then
            DateTimePicker2.Visible = False
            LabFecha1.Text = "Fecha"
        Else
            DateTimePicker2.Visible = True
            LabFecha1.Text = "Desde"
        End If
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp

        If DGV.IsCurrentCellInEditMode Then Exit Sub

        ' A right-click stores the current column index in LabColumna for MenTotalizar, then
        ' enables the menu items. On a read-only grid or column, only Copiar can be enabled, and
        ' only for a non-blank value. Otherwise Eliminar, Cortar and Copiar follow whether the
        ' cell has text, and Pegar follows whether the clipboard has text.
        If e.Button = MouseButtons.Right Then
            LabColumna.Text = CStr(DGV.CurrentCell.ColumnIndex)

            ContextMenuStrip1.Items("MenEliminar").Enabled = True
            ContextMenuStrip1.Items("MenCortar").Enabled = True
            ContextMenuStrip1.Items("MenCopiar").Enabled = True
            ContextMenuStrip1.Items("MenPegar").Enabled = True

            If DGV.ReadOnly = True Or DGV.Columns(DGV.CurrentCell.ColumnIndex).ReadOnly Then
                ContextMenuStrip1.Items("MenEliminar").Enabled = False
                ContextMenuStrip1.Items("MenCortar").Enabled = False
                ContextMenuStrip1.Items("MenPegar").Enabled = False
                If IsDBNull(DGV.CurrentCell.Value) Then
                    ContextMenuStrip1.Items("MenCopiar").Enabled = False
                Else
                    If Trim(DGV.CurrentCell.Value) <> "" Then
                        ContextMenuStrip1.Items("MenCopiar").Enabled = True
                    Else
                        ContextMenuStrip1.Items("MenCopiar").Enabled = False
                    End If
                End If
            Else

                If Trim(CStr(DGV.CurrentCell.Value) & "") <> "" Then
                    ContextMenuStrip1.Items("MenEliminar").Enabled = True
                    ContextMenuStrip1.Items("MenCortar").Enabled = True
                    ContextMenuStrip1.Items("MenCopiar").Enabled = True
                Else
                    ContextMenuStrip1.Items("MenEliminar").Enabled = False
                    ContextMenuStrip1.Items("MenCortar").Enabled = False
                    ContextMenuStrip1.Items("MenCopiar").Enabled = False
                End If

                'Pegar solo se habilita si hay texto en el clipboard
                Dim texto As String = ""
                ' A failure to read the clipboard is treated as empty, which disables Pegar.
                Try
                    texto = Clipboard.GetText(TextDataFormat.UnicodeText)
                Catch ex As Exception
                End Try

                If texto <> "" Then
                    ContextMenuStrip1.Items("MenPegar").Enabled = True
                Else
                    ContextMenuStrip1.Items("MenPegar").Enabled = False
                End If

            End If

            ContextMenuStrip1.Show()
        End If
    End Sub

    Private Sub MenCortar_Click(sender As Object, e As EventArgs) Handles MenCortar.Click
        ' Clipboard.SetText rejects empty text, which is why the menu offers Cortar only for
        ' non-blank cells. The cell is then blanked and the row marked for saving.
        Clipboard.Clear()
        Clipboard.SetText(DGV.CurrentCell.Value)
        DGV.CurrentCell.Value = ""
        DGV.CurrentRow.Tag = "MODIFICADO"
    End Sub

    Private Sub MenCopiar_Click(sender As Object, e As EventArgs) Handles MenCopiar.Click
        Clipboard.Clear()
        Clipboard.SetText(DGV.CurrentCell.Value)
        If PermitirModificar Then DGV.CurrentRow.Tag = "MODIFICADO"
    End Sub

    Private Sub MenPegar_Click(sender As Object, e As EventArgs) Handles MenPegar.Click
        ' Appending "" turns a missing clipboard text into an empty string before it is written to
        ' the cell.
        DGV.CurrentCell.Value = Clipboard.GetText() & ""
        DGV.CurrentRow.Tag = "MODIFICADO"
    End Sub

    Private Sub MenEliminar_Click(sender As Object, e As EventArgs) Handles MenEliminar.Click
        DGV.CurrentCell.Value = ""
        DGV.CurrentRow.Tag = "MODIFICADO"
    End Sub

    ''' <summary>
    ''' Builds one extra row holding SUM values for the CamposTotalizar columns and appends it to
    ''' tResp. A name is summed only if CamposOcultos, when set, contains it. A name that cannot be
    ''' summed shows a message and is skipped. For example, importe values 10.5 and 20 put 30.5 in
    ''' that column of the new row and leave the other cells DBNull. Returns True only when at least
    ''' one sum was stored.
    ''' </summary>
    Private Function Totalizar() As Boolean
        Dim sumatorio As Single

        ' An empty result gets no totals row, so formateaLineaTotales stays False.
        If claseBD.tResp.Rows.Count = 0 Then Return False

        sumatorio = 0.0
        Dim campo As Boolean = True
        Dim hayamos = False
        Dim ds = claseBD.tResp.NewRow

        For Each cn As String In CamposTotalizar

            campo = True

            'Debe estar en CamposOcultos y estar vacio el valor de la celda
            If Not CamposOcultos Is Nothing Then 'como se ha inicializado la clase, recojo los campos ocultos
                If Not CamposOcultos.Contains(cn) Then 'No está en la lista, pasa a considerarse que no es de la tabla... es una nueva
                    campo = False
                End If
            End If

            If campo Then
                sumatorio = 0.0
                Try
                    sumatorio = claseBD.tResp.Compute(String.Format("SUM({0})", cn), Nothing)
                Catch ex As Exception
                    MessageBox.Show(String.Format("El campo '{0}' no es computable", cn), "Obteniendo totales", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Continue For
                End Try

                ds.Item(cn) = sumatorio 'Actualiza la línea que se va a insertar ya
                hayamos = True
            End If
        Next

        If hayamos Then
            ' The row is added only when at least one column was summed, so a list with no usable
            ' names leaves the table unchanged.
            claseBD.tResp.Rows.Add(ds)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub MenTotalizar_Click(sender As Object, e As EventArgs) Handles MenTotalizar.Click

        ' Uses the column stored by the last right-click in DGV_MouseUp. Its DataTable column name
        ' goes into the SUM expression, and its header text goes into the message.
        Dim numColumna As Integer = CInt(LabColumna.Text)
        If numColumna <= -1 Then Exit Sub

        Dim sumatorio As Single = 0.0
        Dim campo As String = claseBD.tResp.Columns(numColumna).ColumnName
        Dim cabecera As String = DGV.Columns(numColumna).HeaderText

        Try
            sumatorio = claseBD.tResp.Compute(String.Format("SUM({0})", campo), Nothing)
            ' When a totals row exists, DataTable.Compute also counts it, so its value is
            ' subtracted. For example, rows 10 and 20 plus a totals row of 30 give 60 - 30 = 30,
            ' shown with two decimals.
            If formateaLineaTotales Then
                Dim r As Integer = DGV.Rows.Count - 1
                Dim row As DataGridViewRow = DGV.Rows(r)
                Dim rowValue As Single = 0
                If IsNumeric(row.Cells(numColumna).Value) Then rowValue = row.Cells(numColumna).Value
                sumatorio -= rowValue
            End If
            MessageBox.Show(String.Format("TOTAL {0}: {1}", cabecera, Format(sumatorio, "N2")), "Totalizar", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(String.Format("La columna '{0}' no es totalizable", cabecera), "Obteniendo totales", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnBorrar_Click(sender As Object, e As EventArgs) Handles BtnBorrar.Click
        ' Sends the Delete key to the focused grid so deletion goes through the grid's own path,
        ' with the DGV_UserDeletingRow confirmation.
        DGV.Focus()
        SendKeys.Send("{DEL}")
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds tab-separated text for the clipboard: one header line with the Name of each visible
    ''' column, then one line per grid row, the totals row included. A cell whose value is Nothing
    ''' throws on ToString and is written as an empty field. Each field ends with a tab, for example
    ''' "id\tnombre\t" followed by CRLF.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Copia el contenido del grid al clipboard para un excel
        Dim j As Integer
        Dim c As Integer
        Dim s As String

        s = ""

        ' Selects every cell while the text is built and clears the selection afterwards, so the
        ' grid shows what was copied.
        DGV.SelectAll()

        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()

        '******* Recorriendo las cabecreras.....
        For c = 0 To DGV.Columns.Count - 1
            If DGV.Columns(c).Visible Then
                Try
                    s = s & DGV.Columns(c).Name.ToString & Chr(9)
                Catch ex As Exception
                    s = s & "X" & c.ToString & Chr(9)
                End Try
            End If
        Next
        s &= vbCrLf

        '******* Recorriendo el grid
        For j = 0 To DGV.Rows.Count - 1
            For c = 0 To DGV.Columns.Count - 1
                If DGV.Columns(c).Visible Then
                    Try
                        s = s & DGV.Rows(j).Cells(c).Value.ToString & Chr(9)
                    Catch ex As Exception
                        s &= Chr(9)
                    End Try
                End If
            Next
            s &= vbCrLf
        Next

        Clipboard.Clear()
        Clipboard.SetText(s)

        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()

        DGV.ClearSelection()

    End Sub

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        ' Sets all four margins to 40 before printing the grid with the window title.
        ClasePrintDGV.MargenIzquierdo = 40
        ClasePrintDGV.MargenSuperior = 40
        ClasePrintDGV.MargenDerecho = 40
        ClasePrintDGV.MargenInferior = 40
        ClasePrintDGV.ImprimirDataGridView(DGV, Titulo, True, "")
    End Sub

    Private Sub DateTimePicker1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        ' Enter is swallowed in KeyPress, and KeyUp on either picker then starts the search
        ' through BtnBuscar.
        If e.KeyChar = Chr(13) Then e.Handled = True
    End Sub

    Private Sub DateTimePicker1_KeyUp(sender As Object, e As KeyEventArgs) Handles DateTimePicker1.KeyUp
        If e.KeyCode = Keys.Enter Then BtnBuscar.PerformClick()
    End Sub

    Private Sub DateTimePicker2_KeyUp(sender As Object, e As KeyEventArgs) Handles DateTimePicker2.KeyUp
        If e.KeyCode = Keys.Enter Then BtnBuscar.PerformClick()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' One-shot timer started by Refrescar: it stops itself first so the search runs only once
        ' per call.
        Me.Timer1.Enabled = False
        Me.PanUnMomento.Visible = False
        Application.DoEvents()
        Busca()
    End Sub

    Private Sub RbContenga_CheckedChanged(sender As Object, e As EventArgs)
        TexBuscar.Focus()
    End Sub

    Private Sub RbEmpiece_CheckedChanged(sender As Object, e As EventArgs)
        TexBuscar.Focus()
    End Sub

    Private Sub ComboBoxFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxFiltro.SelectionChangeCommitted
        ' Returns focus to the search box as soon as a field is chosen, so the user can type the
        ' value straight away.
        TexBuscar.Focus()
    End Sub
End Class
