' Stand-in for BusylightSDK (the USB status light's library). No light is attached here: the light keeps the colour
' it was last set to.
Namespace BusylightSDK

    Public Class SDK
        ''' <summary>The colour last lit; Color.Empty before the first.</summary>
        Public ReadOnly Property Colour As Color

        Public Sub Light(clrColour As Color)
            _Colour = clrColour
        End Sub
    End Class

End Namespace
