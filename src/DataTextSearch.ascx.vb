' Wraps a search text box in an autocomplete list fed by the ListSearch web methods, and turns a
' pick from that list into a server-side selection. On the first request Page_Load sizes the box,
' points the extender at the chosen web method, sets the watermark and registers a client
' function. When an item is picked, that function copies the item's text into the box and its ID
' into a hidden field, then clicks subBtn. SelectAction reads the hidden field and the box into
' SelectedItemID and SelectedItemText before raising ValueSelected. The properties are plain
' fields, so they hold only what was set during the current request.
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Partial Public Class DataTextSearch
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            SBox.Width = BoxWidth
            ' The outer frame gets the same width as the box, as CSS text from Unit.ToString, for
            ' example "300px" for the default.
            BoxFrame.Style("width") = BoxWidth.ToString
            SearchPanel.Visible = True

            ' This must run before any list is requested, because it chooses which web method the
            ' extender calls.
            SetServiceMethod()

            If HighlightResults Then
                ' ClientPopulated must exist as a global client function when the list fills,
                ' because the extender calls it by this name.
                autoComplete1.OnClientPopulated = "ClientPopulated"
            End If


            ' Length is read directly, so WaterMarktext must not be Nothing; an empty string
            ' switches the watermark extender off instead.
            If WaterMarktext.Length > 0 Then
                textPrompt.WatermarkText = WaterMarktext

            Else
                textPrompt.Enabled = False
            End If

            ' The function name carries the extender's ClientID, so several instances of this
            ' control on one page each get their own handler. When the picked element has no
            ' value, for example an inner element of a list item, the script takes the value and
            ' text from its parent node instead. It then writes the text into SBox and the ID into
            ' HiddenControlID, and clicks subBtn to post back.
            Dim scriptText As String = "function ControlClickSubmit_" + autoComplete1.ClientID + "(source, e)    {     var node;  var value = e.get_value();" & _
                                    "  if (value) node = e.get_item();        else  {    value = e.get_item().parentNode._value;    node = e.get_item().parentNode;  }" & _
                                    "  var text = (node.innerText) ? node.innerText : (node.textContent) ? node.textContent : node.innerHtml;  source.get_element().value = text;    " & _
                                    "  document.getElementById('" + HiddenControlID.ClientID + "').value = value;    " & _
                                    "  var btn = document.getElementById('" + subBtn.ClientID + "');    " & _
                                    "  var bx = document.getElementById('" + SBox.ClientID + "');    " & _
                                    "  bx.value = text;    " & _
                                    "  btn.click();}"

            ' This name must match the one built into scriptText exactly, or the extender calls a
            ' function that does not exist.
            autoComplete1.OnClientItemSelected = "ControlClickSubmit_" + autoComplete1.ClientID

            ' The registration key also includes the ClientID, so each instance registers its
            ' block once and two instances do not replace each other's script.
            Me.Page.ClientScript.RegisterClientScriptBlock(Me.Page.GetType, "ControlClickSubmit_" + Me.autoComplete1.ClientID, scriptText, True)
        End If

    End Sub

    Protected Sub SetServiceMethod()

        ' Maps the enum to the method names in ListSearch; any other value leaves the extender's
        ' ServiceMethod unchanged.
        Select Case Me.ServiceMethod

            Case ServiceMethods.Colors
                autoComplete1.ServiceMethod = "GetColorsByName"
            Case ServiceMethods.States
                autoComplete1.ServiceMethod = "GetStatesByName"

        End Select

    End Sub

    ''' <summary>
    ''' The values start at 1, so a value of 0 matches neither case in SetServiceMethod.
    ''' </summary>
    Public Enum ServiceMethods
        Colors = 1
        States = 2
    End Enum

    ''' <summary>
    ''' Raised only from SelectAction, and only when OnClickSubmit is True.
    ''' </summary>
    Public Event ValueSelected(ByVal sender As Object, ByVal e As System.EventArgs)
    
    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Protected Sub SelectAction(ByVal sender As Object, ByVal e As System.EventArgs) 
        ' HiddenControlID holds the ID that the client script wrote before clicking subBtn, and
        ' SBox holds the display text it wrote.
        Me.SelectedItemID = HiddenControlID.Value
        Me.SelectedItemText = SBox.Text


        ' Both values are stored before the event so handlers can read them. They are also stored
        ' before the box is cleared, so SelectedItemText keeps the picked text even when
        ' ClearAfterSelect empties SBox.
        If Me.OnClickSubmit = True Then
            RaiseEvent ValueSelected(sender, e)
        End If

        If Me.ClearAfterSelect = True Then
            SBox.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' ValueChanged fires when a postback brings other text in the box, and only when OnChangedSubmit
    ''' is True.
    ''' </summary>
    Protected Sub SBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SBox.TextChanged
        If Me.OnChangedSubmit = True Then
            RaiseEvent ValueChanged(sender, e)
        End If
    End Sub

#Region "  Functions and Properties Available to the Page   "

    ' /---------------------------------------------------------------------------\
    '                        Property Declarations
    ' \---------------------------------------------------------------------------/
    <Browsable(True), Bindable(True)> _
    Public Property BoxWidth() As Unit
        Get
            Return _BoxWidth
        End Get

        Set(ByVal value As Unit)
            _BoxWidth = value
        End Set
    End Property
    ''' <summary>
    ''' 300 converts to a Unit of 300 pixels.
    ''' </summary>
    Private _BoxWidth As Unit = 300


    <Browsable(True), Bindable(True)> _
    Public Property OnSelected() As String
        Get
            Return _OnSelected
        End Get

        Set(ByVal value As String)
            _OnSelected = value
        End Set

    End Property
    Private _OnSelected As String = ""

    <Browsable(True), Bindable(True)> _
    Public Property SelectedItemID() As String
        Get
            Return _SelectedItemID
        End Get

        Set(ByVal value As String)
            _SelectedItemID = value
        End Set

    End Property
    Private _SelectedItemID As String = ""

    <Browsable(True), Bindable(True)> _
    Public Property SelectedItemText() As String
        Get
            Return _SelectedItemText
        End Get

        Set(ByVal value As String)
            _SelectedItemText = value

        End Set
    End Property
    Private _SelectedItemText As String = ""

    ''' <summary>
    ''' With the default of False, ValueSelected is never raised until the page sets this to True.
    ''' </summary>
    <Browsable(True), Bindable(True)> _
    Public Property OnClickSubmit() As Boolean
        Get
            Return _OnClickSubmit

        End Get

        Set(ByVal value As Boolean)
            _OnClickSubmit = value
        End Set
    End Property
    Private _OnClickSubmit As Boolean = False

    <Browsable(True), Bindable(True)> _
    Public Property OnChangedSubmit() As Boolean
        Get
            Return _OnChangedSubmit
        End Get

        Set(ByVal value As Boolean)
            _OnChangedSubmit = value
        End Set
    End Property
    Private _OnChangedSubmit As Boolean = False

    ''' <summary>
    ''' SetServiceMethod reads this only during first-request setup in Page_Load.
    ''' </summary>
    <Browsable(True), Bindable(True)> _
    Public Property ServiceMethod() As ServiceMethods
        Get
            Return Me._ServiceMethod
        End Get

        Set(ByVal value As ServiceMethods)
            Me._ServiceMethod = value
        End Set
    End Property
    Private _ServiceMethod As ServiceMethods = ServiceMethods.Colors


    <Browsable(True), Bindable(True)> _
    Public Property HighlightResults() As Boolean
        Get
            Return _HighlightResults

        End Get
        Set(ByVal value As Boolean)
            _HighlightResults = value

        End Set
    End Property
    Private _HighlightResults As Boolean = False

    <Browsable(True), Bindable(True)> _
    Public Property WaterMarktext() As String
        Get
            Return _WaterMarkText
        End Get

        Set(ByVal value As String)
            _WaterMarkText = value

        End Set
    End Property
    Private _WaterMarkText As String = ""

    ''' <summary>
    ''' Clearing happens after ValueSelected is raised, so handlers still see the picked text in
    ''' SBox.
    ''' </summary>
    <Browsable(True), Bindable(True)> _
    Public Property ClearAfterSelect() As Boolean
        Get
            Return _ClearAfterSelect

        End Get

        Set(ByVal value As Boolean)
            _ClearAfterSelect = value
        End Set
    End Property
    Private _ClearAfterSelect As Boolean = False
#End Region
End Class
