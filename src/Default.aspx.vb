' Shows the ID and text of the color picked in ColorSearchControl, and tints the text label with
' that color when the text is a plain identifier.
Partial Public Class _Default
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub ColorSearchControl_ValueSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorSearchControl.ValueSelected

        ValueSelectedLbl.Text = "The ID of the color you chose is: " & Server.HtmlEncode(ColorSearchControl.SelectedItemID)
        TextSelectedLbl.Text = "The Text of the color you chose is: " & Server.HtmlEncode(ColorSearchControl.SelectedItemText)
        ' The text goes into a CSS style value, so only letters, digits and hyphens pass.
        ' "Green-Blue" passes, while text with a semicolon, colon or space leaves the label
        ' unstyled.
        If IsColorIdentifier(ColorSearchControl.SelectedItemText) Then
            TextSelectedLbl.Style("color") = ColorSearchControl.SelectedItemText
        End If

    End Sub

    Private Shared Function IsColorIdentifier(ByVal value As String) As Boolean
        If String.IsNullOrEmpty(value) Then Return False
        For Each c As Char In value
            If Not (Char.IsLetterOrDigit(c) OrElse c = "-"c) Then Return False
        Next
        Return True
    End Function

End Class
