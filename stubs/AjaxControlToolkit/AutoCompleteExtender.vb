' Stand-in for the AJAX Control Toolkit, which no registry here serves: only the members that this
' site uses, with their browser side in Extenders.js.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Script.Serialization

<Assembly: WebResource("AjaxControlToolkit.Extenders.js", "text/javascript")>

Namespace AjaxControlToolkit

    ''' <summary>
    ''' Lists under the target box what the web method at ServicePath and ServiceMethod returns for
    ''' the typed text, and raises OnClientItemSelected when an item is clicked.
    ''' </summary>
    <TargetControlType(GetType(TextBox))> _
    Public Class AutoCompleteExtender
        Inherits ExtenderControl

        Public Property ServicePath() As String
            Get
                Return CStr(ViewState("ServicePath"))
            End Get
            Set(ByVal value As String)
                ViewState("ServicePath") = value
            End Set
        End Property

        Public Property ServiceMethod() As String
            Get
                Return CStr(ViewState("ServiceMethod"))
            End Get
            Set(ByVal value As String)
                ViewState("ServiceMethod") = value
            End Set
        End Property

        Public Property OnClientPopulated() As String
            Get
                Return CStr(ViewState("OnClientPopulated"))
            End Get
            Set(ByVal value As String)
                ViewState("OnClientPopulated") = value
            End Set
        End Property

        Public Property OnClientItemSelected() As String
            Get
                Return CStr(ViewState("OnClientItemSelected"))
            End Get
            Set(ByVal value As String)
                ViewState("OnClientItemSelected") = value
            End Set
        End Property

        ''' <summary>
        ''' Packs the shown text and the item's value into one string; Extenders.js unpacks it.
        ''' </summary>
        Public Shared Function CreateAutoCompleteItem(ByVal text As String, ByVal value As String) As String
            Return New JavaScriptSerializer().Serialize(New String() {text, value})
        End Function

        Protected Overrides Function GetScriptDescriptors(ByVal targetControl As Control) As IEnumerable(Of ScriptDescriptor)
            Dim descriptor As New ScriptBehaviorDescriptor("AjaxControlToolkit.AutoCompleteBehavior", targetControl.ClientID)
            descriptor.AddProperty("servicePath", ResolveClientUrl(ServicePath))
            descriptor.AddProperty("serviceMethod", ServiceMethod)
            If Not String.IsNullOrEmpty(OnClientPopulated) Then descriptor.AddEvent("populated", OnClientPopulated)
            If Not String.IsNullOrEmpty(OnClientItemSelected) Then descriptor.AddEvent("itemSelected", OnClientItemSelected)
            Return New ScriptDescriptor() {descriptor}
        End Function

        Protected Overrides Function GetScriptReferences() As IEnumerable(Of ScriptReference)
            Return New ScriptReference() {New ScriptReference("AjaxControlToolkit.Extenders.js", "AjaxControlToolkit")}
        End Function

    End Class

End Namespace
