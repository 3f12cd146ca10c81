' Serves the autocomplete lists through script-callable web methods. Each call builds a small
' in-memory table of names and IDs and keeps the rows whose name contains prefixText, ignoring
' case. Each match is returned as a text and value pair built by
' AutoCompleteExtender.CreateAutoCompleteItem. Results come back in table order, so colors appear
' in the order they are added below and states appear alphabetically. Nothing is cached; the table
' is rebuilt on every request.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Collections.Generic
Imports AjaxControlToolkit
Imports System.Data

''' <summary>
''' ScriptService lets client script such as the autocomplete extender call these methods with JSON
''' rather than SOAP.
''' </summary>
<System.Web.Script.Services.ScriptService()> _
<WebService(Namespace:="http://tempuri.org/")> _
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<ToolboxItem(False)> _
Public Class ListSearch
    Inherits System.Web.Services.WebService

    <WebMethod()> _
    Public Function GetColorsByName(ByVal prefixText As String, ByVal count As Integer) As String()

        Dim MyColorTable As New DataTable
        Dim MyColorDataSet As New DataSet
        ' A DataColumn created without a type holds strings, so the IDs assigned below are stored
        ' as text such as "1".
        Dim ColorsCol As New DataColumn
        Dim IdCol As New DataColumn

        ColorsCol.ColumnName = "Color"
        IdCol.ColumnName = "ID"

        MyColorTable.Columns.Add(ColorsCol)
        MyColorTable.Columns.Add(IdCol)

        ' The rows below are created from Tables(0), which is this same table once it has joined
        ' the data set.
        MyColorDataSet.Tables.Add(MyColorTable)

        ' The order in which rows are added sets the order of the returned list, and the ID column
        ' is what reaches the client as the value.
        Dim MyRow0 As DataRow = MyColorDataSet.Tables(0).NewRow

        MyRow0("Color") = "Red"
        MyRow0("ID") = 1

        MyColorDataSet.Tables(0).Rows.Add(MyRow0)

        Dim MyRow9 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow9("Color") = "LightRed"
        MyRow9("ID") = 2

        MyColorDataSet.Tables(0).Rows.Add(MyRow9)

        Dim MyRow10 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow10("Color") = "Green"
        MyRow10("ID") = 3

        MyColorDataSet.Tables(0).Rows.Add(MyRow10)

        Dim MyRow11 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow11("Color") = "YellowGreen"
        MyRow11("ID") = 4

        MyColorDataSet.Tables(0).Rows.Add(MyRow11)

        Dim MyRow12 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow12("Color") = "Pink"
        MyRow12("ID") = 5

        MyColorDataSet.Tables(0).Rows.Add(MyRow12)

        Dim MyRow13 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow13("Color") = "Redish"
        MyRow13("ID") = 6

        MyColorDataSet.Tables(0).Rows.Add(MyRow13)

        Dim MyRow14 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow14("Color") = "Blue"
        MyRow14("ID") = 7

        MyColorDataSet.Tables(0).Rows.Add(MyRow14)

        Dim MyRow15 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow15("Color") = "BlueGreen"
        MyRow15("ID") = 8

        MyColorDataSet.Tables(0).Rows.Add(MyRow15)

        Dim MyRow16 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow16("Color") = "Purple"
        MyRow16("ID") = 9

        MyColorDataSet.Tables(0).Rows.Add(MyRow16)

        Dim MyRow1 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow1("Color") = "Rose"
        MyRow1("ID") = 10

        MyColorDataSet.Tables(0).Rows.Add(MyRow1)

        Dim MyRow2 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow2("Color") = "Yellow"
        MyRow2("ID") = 11

        MyColorDataSet.Tables(0).Rows.Add(MyRow2)

        Dim MyRow3 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow3("Color") = "Gray"
        MyRow3("ID") = 12

        MyColorDataSet.Tables(0).Rows.Add(MyRow3)

        Dim MyRow4 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow4("Color") = "Black"
        MyRow4("ID") = 13

        MyColorDataSet.Tables(0).Rows.Add(MyRow4)

        Dim MyRow5 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow5("Color") = "Green-Blue"
        MyRow5("ID") = 14

        MyColorDataSet.Tables(0).Rows.Add(MyRow5)

        Dim MyRow6 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow6("Color") = "AntiqueWhite"
        MyRow6("ID") = 15

        MyColorDataSet.Tables(0).Rows.Add(MyRow6)

        Dim MyRow7 As DataRow = MyColorDataSet.Tables(0).NewRow
        MyRow7("Color") = "Ivory"
        MyRow7("ID") = 16

        MyColorDataSet.Tables(0).Rows.Add(MyRow7)

        Dim items As New List(Of String)
        ' InStr gives the 1-based position of a match, or 0 when there is none, and the If treats
        ' any nonzero position as True; "RED" in "LIGHTRED" is found at 6.
        For Each myRow As DataRow In MyColorDataSet.Tables(0).Rows
            ' This matches anywhere in the name, not just at the start, and ignores case. For
            ' example, "green" finds Green, YellowGreen, BlueGreen and Green-Blue. An empty or
            ' null prefix matches all sixteen rows.
            If InStr(UCase(myRow("Color").ToString), UCase(prefixText)) Then
                ' CreateAutoCompleteItem serializes the name and ID into a single string. The
                ' extender splits that string on the client, so e.get_value() in the control's
                ' script returns the ID.
                items.Add(AutoCompleteExtender.CreateAutoCompleteItem(myRow("Color"), myRow("ID")))
            End If
        Next
        ' This is an empty array when nothing matches.
        Return items.ToArray
    End Function

    ''' <summary>
    ''' The same rules as GetColorsByName, over the 50 US states in alphabetical order with IDs 1 to
    ''' 50.
    ''' </summary>
    <WebMethod()> _
    Public Function GetStatesByName(ByVal prefixText As String, ByVal count As Integer) As String()

        Dim MyStateTable As New DataTable
        ' Columns.Add with only a name makes string columns, so i + 1 is stored as the text "1" to
        ' "50".
        MyStateTable.Columns.Add("State")
        MyStateTable.Columns.Add("ID")

        ' Only commas separate the entries, so names with spaces such as "New York" stay whole.
        Dim States() As String = Split("Alabama,Alaska,Arizona,Arkansas,California,Colorado,Connecticut,Delaware,Florida,Georgia,Hawaii,Idaho,Illinois,Indiana,Iowa,Kansas,Kentucky,Louisiana,Maine,Maryland,Massachusetts,Michigan,Minnesota,Mississippi,Missouri,Montana,Nebraska,Nevada,New Hampshire,New Jersey,New Mexico,New York,North Carolina,North Dakota,Ohio,Oklahoma,Oregon,Pennsylvania,Rhode Island,South Carolina,South Dakota,Tennessee,Texas,Utah,Vermont,Virginia,Washington,West Virginia,Wisconsin,Wyoming", ",")
        For i As Integer = 0 To States.Length - 1
            ' Each ID is the state's position plus one, so Alabama is 1 and Wyoming is 50;
            ' inserting a name shifts every later ID.
            MyStateTable.Rows.Add(States(i), i + 1)
        Next

        Dim items As New List(Of String)
        For Each myRow As DataRow In MyStateTable.Rows
            ' The same substring test applies here: "new" returns New Hampshire, New Jersey, New
            ' Mexico and New York in that order.
            If InStr(UCase(myRow("State").ToString), UCase(prefixText)) Then
                items.Add(AutoCompleteExtender.CreateAutoCompleteItem(myRow("State"), myRow("ID")))
            End If
        Next
        Return items.ToArray
    End Function

End Class
