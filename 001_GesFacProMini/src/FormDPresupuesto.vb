''' <summary>
''' Presupuesto a nombre de eTitularDesdeVinculada. Grabar deja su Id en cPresupuesto.entidad.Id; en
''' ModoModal el formulario se cierra después de grabar.
''' </summary>
Public Class FormDPresupuesto
    Inherits FormDocumentoVenta

    Public cPresupuesto As New ClassDPresupuesto

    Public Sub New()
        Name = "FormDPresupuesto"
        Text = "Presupuesto"
        ConArticulo = "El presupuesto"
        Grabado = "grabado"
    End Sub

    Protected Overrides ReadOnly Property Documento As ClassDocumentoVenta
        Get
            Return cPresupuesto
        End Get
    End Property

End Class
