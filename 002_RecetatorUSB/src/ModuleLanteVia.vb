' What the data class shared with LanteVia (003_LanteVia/src/ClassBD.vb, built into this program too)
' reads from LanteVia's module: the connection string and the common dataset are this program's own
' (pCadenaConexion, DSrecetator). The invoicing connection (GesFacProMini.ModuleMain.ccMain) comes
' from the GesFacProMini library that this program references for it.
Module ModuleLanteVia

    Public ReadOnly Property ccLanteVia As String
        Get
            Return pCadenaConexion
        End Get
    End Property

    Public ReadOnly Property DScomun As DataSet
        Get
            Return DSrecetator
        End Get
    End Property

End Module

Partial Module basRecetator

    ''' <summary>
    ''' The form of LanteVia's SalvarError that ClassBD calls: the error's text after the caller's.
    ''' </summary>
    Public Sub SalvarError(ByVal EE As Exception, ByVal TextoExtra As String)
        SalvarError(TextoExtra & vbCrLf & EE.Message)
    End Sub

End Module
