' Stand-in for the AJAX Control Toolkit, which no registry here serves: only the members that this
' site uses, with their browser side in Extenders.js.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace AjaxControlToolkit

    ''' <summary>
    ''' Shows WatermarkText in the empty target box while it has no focus. It is never the box's
    ''' value, so it is never posted.
    ''' </summary>
    <TargetControlType(GetType(TextBox))> _
    Public Class TextBoxWatermarkExtender
        Inherits ExtenderControl

        Public Property WatermarkText() As String
            Get
                Return CStr(ViewState("WatermarkText"))
            End Get
            Set(ByVal value As String)
                ViewState("WatermarkText") = value
            End Set
        End Property

        ''' <summary>
        ''' When False nothing is sent to the browser.
        ''' </summary>
        Public Property Enabled() As Boolean
            Get
                Return ViewState("Enabled") Is Nothing OrElse CBool(ViewState("Enabled"))
            End Get
            Set(ByVal value As Boolean)
                ViewState("Enabled") = value
            End Set
        End Property

        Protected Overrides Function GetScriptDescriptors(ByVal targetControl As Control) As IEnumerable(Of ScriptDescriptor)
            If Not Enabled Then Return New ScriptDescriptor() {}
            Dim descriptor As New ScriptBehaviorDescriptor("AjaxControlToolkit.TextBoxWatermarkBehavior", targetControl.ClientID)
            descriptor.AddProperty("watermarkText", WatermarkText)
            Return New ScriptDescriptor() {descriptor}
        End Function

        Protected Overrides Function GetScriptReferences() As IEnumerable(Of ScriptReference)
            Return New ScriptReference() {New ScriptReference("AjaxControlToolkit.Extenders.js", "AjaxControlToolkit")}
        End Function

    End Class

End Namespace
