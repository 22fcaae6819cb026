''' <summary>
''' Factura a nombre de eTitularDesdeVinculada. Grabar deja su Id en cFactura.entidad.Id; en
''' ModoModal el formulario se cierra después de grabar.
''' </summary>
Public Class FormDFactura
    Inherits FormDocumentoVenta

    Public cFactura As New ClassDFactura

    Public Sub New()
        Name = "FormDFactura"
        Text = "Factura"
        ConArticulo = "La factura"
        Grabado = "grabada"
    End Sub

    Protected Overrides ReadOnly Property Documento As ClassDocumentoVenta
        Get
            Return cFactura
        End Get
    End Property

End Class
