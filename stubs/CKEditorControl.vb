' Stand-in for the CKEditor for ASP.NET rich-text editor control (CKEditor.NET.CKEditorControl), which no
' registry here serves: a multi-line text box that holds the certificate's HTML. So that request validation
' lets the HTML through, the browser HTML-encodes the box's value before every postback (full or
' UpdatePanel; once, though the page may run its submit statements twice) and the control decodes it when it
' loads the posted data.
Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace CKEditor.NET
    Public Class CKEditorControl
        Inherits TextBox

        Public Sub New()
            TextMode = TextBoxMode.MultiLine
            Width = Unit.Percentage(100)
        End Sub

        ' Where the real editor keeps its scripts; the stand-in needs none.
        Public Property BasePath As String

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            ScriptManager.RegisterOnSubmitStatement(Me, GetType(CKEditorControl), ClientID,
                "var ck = document.getElementById('" & ClientID & "'); if (ck && !ck.encoded) { ck.value = ck.value.replace(/&/g, '&amp;').replace(/</g, '&lt;').replace(/>/g, '&gt;'); ck.encoded = true; }")
        End Sub

        Protected Overrides Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean
            Dim changed As Boolean = MyBase.LoadPostData(postDataKey, postCollection)
            Text = HttpUtility.HtmlDecode(Text)
            Return changed
        End Function
    End Class
End Namespace
