' Stand-in for the AjaxControlToolkit control library, which no package registry here serves.
' It holds only what the report page uses: a date picker that writes the picked date into its text box.

Namespace AjaxControlToolkit

    Public Class CalendarExtender
        Inherits Control

        Public Property TargetControlID As String
        Public Property Format As String = "dd/MM/yyyy"

        ' A date input beside the box; the date it gives (yyyy-MM-dd) is written into the box in Format.
        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim target As Control = NamingContainer.FindControl(TargetControlID)
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "date")
            writer.AddAttribute("onchange", "if (this.value) { var d = this.value.split('-'); document.getElementById('" & target.ClientID & _
                "').value = '" & Format & "'.replace('yyyy', d[0]).replace('MM', d[1]).replace('dd', d[2]); }")
            writer.RenderBeginTag(HtmlTextWriterTag.Input)
            writer.RenderEndTag()
        End Sub

    End Class

End Namespace
