Namespace Global.RecetatorUSB.My.Resources

    ''' <summary>
    ''' FormFaltaMotor (002_RecetatorUSB/src, built into LanteVia too) takes its picture from
    ''' RecetatorUSB's resources; in LanteVia the same picture is descarga_motor_access1.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property descarga_motor_access() As System.Drawing.Bitmap
            Get
                Return Global.LanteVia.My.Resources.descarga_motor_access1
            End Get
        End Property
    End Module
End Namespace
