' Stand-in for the AJAX Control Toolkit's ModalPopupExtender, which no package registry here serves.
' The popup panel is hidden unless Show() was called; Hide() hides it again. A postback that calls
' neither keeps the popup as the browser last had it, and the cancel control closes it in the browser.

Namespace AjaxControlToolkit
    Public Class ModalPopupExtender
        Inherits Control

        Private shown As Boolean

        Public Property TargetControlID As String
        Public Property PopupControlID As String
        Public Property CancelControlID As String

        Public Sub Show()
            shown = True
        End Sub

        Public Sub Hide()
            shown = False
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            shown = Page.Request.Form(UniqueID) = "1"
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Dim popup As WebControl = NamingContainer.FindControl(PopupControlID)
            popup.Style("display") = If(shown, "block", "none")
            Dim cancel As Object = NamingContainer.FindControl(CancelControlID)
            If cancel IsNot Nothing Then
                cancel.OnClientClick = "document.getElementById('" & popup.ClientID & "').style.display='none';" &
                    "document.getElementById('" & ClientID & "').value='0';return false;"
            End If
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<input type=""hidden"" id=""" & ClientID & """ name=""" & UniqueID & """ value=""" & If(shown, "1", "0") & """ />")
        End Sub
    End Class
End Namespace
