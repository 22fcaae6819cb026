Imports System.IO

Public Class FrmGenerator
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGenerar.Click
        If IsNumeric(TexNumeroRecetas.Text) = False Then
            MsgBox("Nº de recetas a generar debe ser un número de 3 o 4 cifras", vbCritical)
            Exit Sub
        End If
        If IsNumeric(TexNumIni.Text) = False Then
            MsgBox("El número inicial de las recetasdebe ser un número de 6 cifras", vbCritical)
            Exit Sub
        End If
        ' A non-numeric batch number is replaced by the default instead of stopping generation.
        If IsNumeric(TexLote.Text) = False Then
            TexLote.Text = "12345"
        End If

        Dim txtfichero As String = "" & _
                                   "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no""?>" & _
                                   "<cgcom:ConjuntoRecetas xmlns:cgcom=""urn:cgcom.es:vuds.1.0"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"">" & _
                                   "<cgcom:NumeroLote>12669</cgcom:NumeroLote>" & _
                                   "<cgcom:Colegiado>" & _
                                   "<cgcom:DocumentoIdentificacionTipo>NIF</cgcom:DocumentoIdentificacionTipo>" & _
                                   "<cgcom:DocumentoIdentificacion>00000000T</cgcom:DocumentoIdentificacion>" & _
                                   "<cgcom:Nombre>JUAN</cgcom:Nombre>" & _
                                   "<cgcom:Apellido1>GARCIA</cgcom:Apellido1>" & _
                                   "<cgcom:Apellido2>LOPEZ</cgcom:Apellido2>" & _
                                   "<cgcom:NumeroColegiado>350000000</cgcom:NumeroColegiado>" & _
                                   "<cgcom:Especialidad>" & _
                                   "<cgcom:NombreEspecialidad>Dermatología</cgcom:NombreEspecialidad>" & _
                                   "<cgcom:IdEspecialidad>16</cgcom:IdEspecialidad>" & _
                                   "</cgcom:Especialidad>" & _
                                   "<cgcom:DireccionOcupacion>" & _
                                   "<cgcom:CodigoPostal>35000</cgcom:CodigoPostal>" & _
                                   "<cgcom:DireccionPostal>Calle Ejemplo 100</cgcom:DireccionPostal>" & _
                                   "<cgcom:Municipio>AGUIMES</cgcom:Municipio>" & _
                                   "<cgcom:Pais>ES</cgcom:Pais>" & _
                                   "<cgcom:Provincia>35</cgcom:Provincia>" & _
                                   "<cgcom:TipoVia>CALLE</cgcom:TipoVia>" & _
                                   "</cgcom:DireccionOcupacion>" & _
                                   "<cgcom:IdColegio>35</cgcom:IdColegio>" & _
                                   "<cgcom:CentroTrabajo/>" & _
                                   "<cgcom:CIF/>" & _
                                   "<cgcom:EmpleoPrincipal>false</cgcom:EmpleoPrincipal>" & _
                                   "</cgcom:Colegiado>"
        Dim idcolegio As String
        ' The first two characters of the postal code become the college id and the prefix of
        ' every prescription number. For example, "28001" gives "28".
        idcolegio = Mid(TexCpostal.Text, 1, 2)

        ' Each replacement searches for the tag name's tail plus the template's sample value. If
        ' the template text changes, these search strings must change with it or the sample value
        ' stays in the output.
        txtfichero = txtfichero.Replace("Nombre>JUAN", "Nombre>" & TexNombre.Text.Trim)
        txtfichero = txtfichero.Replace("Apellido1>GARCIA", "Apellido1>" & TexApellido1.Text.Trim)
        txtfichero = txtfichero.Replace("Apellido2>LOPEZ", "Apellido2>" & TexApellido2.Text)
        txtfichero = txtfichero.Replace("NumeroColegiado>350000000", "NumeroColegiado>" & TexNumeroColegiado.Text.Trim)
        txtfichero = txtfichero.Replace("NombreEspecialidad>Dermatología", "NombreEspecialidad>" & TexEspecialidad.Text.Trim)
        txtfichero = txtfichero.Replace("CodigoPostal>35000", "CodigoPostal>" & TexCpostal.Text.Trim)
        txtfichero = txtfichero.Replace("DireccionPostal>Calle Ejemplo 100", "DireccionPostal>" & TexDireccion.Text.Trim)
        txtfichero = txtfichero.Replace("Municipio>AGUIMES", "Municipio>" & TexMunicipio.Text.Trim)
        txtfichero = txtfichero.Replace("TipoVia>CALLE", "TipoVia>" & TexTipoVial.Text.Trim)
        txtfichero = txtfichero.Replace("Numero>99-", "Numero>" & idcolegio & "-")
        txtfichero = txtfichero.Replace("IdColegio>35", "IdColegio>" & idcolegio)
        txtfichero = txtfichero.Replace("NumeroLote>12669", "NumeroLote>" & TexLote.Text.Trim)

        Dim num_rec As Short
        Dim num_contador As Integer
        num_rec = CShort(Val(TexNumeroRecetas.Text))
        ' The range is inclusive. Starting at 235550 with 500 prescriptions gives 235550 to
        ' 236049. The count field allows at most 4 characters, so the count fits in a Short.
        For num_contador = CInt(Val(TexNumIni.Text)) To CInt(Val(TexNumIni.Text)) + num_rec - 1
            ' The number has the form "college id-counter", for example "28-235550".
            txtfichero = txtfichero & "<cgcom:Receta><cgcom:Numero>" & idcolegio & "-" & num_contador.ToString & "</cgcom:Numero>"
            ' The verification code is the counter followed by a fixed suffix, so codes differ
            ' only through the counter.
            txtfichero = txtfichero & "<cgcom:CVE>" & num_contador.ToString & "k+4EFdAGXjO+rz9ZM=</cgcom:CVE></cgcom:Receta>"
        Next

        txtfichero = txtfichero & "</cgcom:ConjuntoRecetas>"


        ' Create a StreamWriter.
        Dim srw As StreamWriter = New StreamWriter(Application.StartupPath & "\" & TexNumeroColegiado.Text.Trim & ".xml", False)
        srw.WriteLine(txtfichero)
        ' Close the file.  
        srw.Close()
        MsgBox(TexNumeroColegiado.Text.Trim & ".xml generado.", vbInformation)
        ' The form closes after one file is written.
        Me.Close()
    End Sub

End Class
