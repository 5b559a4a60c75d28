Option Compare Text

Public Class ctrlCheckBox
    Inherits CheckBox

    Protected Overrides ReadOnly Property DefaultPadding As Padding
        Get
            Return New Padding(3, 0, 0, 1)
        End Get
    End Property

    Protected Overrides ReadOnly Property DefaultSize As Size
        Get
            Return New Size(30, 25)
        End Get
    End Property

    ''' <summary>
    ''' The base painting runs first, then one of two resource images, chosen by Checked, is drawn
    ''' unscaled at the top-left corner over it, so the image shows the state.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
        If Checked Then
            pevent.Graphics.DrawImageUnscaled(My.Resources.check_box_on_fw, 0, 0)
        Else
            pevent.Graphics.DrawImageUnscaled(My.Resources.check_box_off_fw, 0, 0)
        End If
    End Sub
End Class
