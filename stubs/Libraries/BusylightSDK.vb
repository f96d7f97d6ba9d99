' Stand-in for BusylightSDK (the USB status light's library). No light is attached here: lighting it shows nothing.
Namespace BusylightSDK

    Public Class SDK
        Public Sub Light(clrColour As Color)
        End Sub
    End Class

End Namespace
