''' <summary>
''' Puts the text of the Lang resources on a form's controls, each looked up under the control's name.
''' </summary>
Public Class Translations

    Public Shared Sub ApplyTextTranslations(ByVal ctlParent As Control, ByVal culture As Globalization.CultureInfo)
        Threading.Thread.CurrentThread.CurrentUICulture = culture
        For Each ctl As Control In ctlParent.Controls
            Dim strText As String = My.Resources.Lang.ResourceManager.GetString(ctl.Name, culture)
            If strText IsNot Nothing Then ctl.Text = strText
            ApplyTextTranslations(ctl, culture)
        Next
    End Sub
End Class
