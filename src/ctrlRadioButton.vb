''' <summary>
''' A radio button that lets the base control paint, then draws an on or off image from the
''' resources at its top-left corner.
''' </summary>
Public Class ctrlRadioButton
    Inherits RadioButton

    Protected Overrides ReadOnly Property DefaultPadding As Padding
        Get
            ' Three pixels of left padding shift the text away from the glyph area.
            Return New Padding(3, 0, 0, 1)
        End Get
    End Property

    Protected Overrides ReadOnly Property DefaultSize As Size
        Get
            Return New Size(30, 25)
        End Get
    End Property

    Public Overrides Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Font)
            MyBase.Font = value
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Base painting runs first so the image drawn next lands on top of it.
        MyBase.OnPaint(pevent)
        If Checked Then
            pevent.Graphics.DrawImageUnscaled(My.Resources.radio_button_on_fw, 0, 0)
        Else
            pevent.Graphics.DrawImageUnscaled(My.Resources.radio_button_off_fw, 0, 0)
        End If
    End Sub
End Class
