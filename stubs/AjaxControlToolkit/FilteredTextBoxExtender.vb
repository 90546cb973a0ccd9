' Stand-in for the AJAX Control Toolkit's FilteredTextBoxExtender, which no package registry here
' serves. With FilterType="Numbers" the target text box keeps only the digits typed into it.

Namespace AjaxControlToolkit
    Public Class FilteredTextBoxExtender
        Inherits Control

        Public Property TargetControlID As String
        Public Property FilterType As String

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            If FilterType = "Numbers" Then
                Dim target As TextBox = NamingContainer.FindControl(TargetControlID)
                target.Attributes("oninput") = "this.value=this.value.replace(/\D/g,'')"
            End If
        End Sub
    End Class
End Namespace
