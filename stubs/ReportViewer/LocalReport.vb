' Stand-in for the local report of Microsoft's report viewer: it reads the RDLC embedded in the
' calling assembly, takes only the parameters that the RDLC declares, and renders the declared
' parameters and the rows of the data source named like the RDLC's data set as plain text.
Public Class LocalReport

    Private definition As XDocument
    Private ReadOnly values As New Dictionary(Of String, String)
    Private resourceName As String

    Public ReadOnly Property DataSources As New ObjectModel.Collection(Of ReportDataSource)

    Public Property ReportEmbeddedResource As String
        Get
            Return resourceName
        End Get
        <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Set(value As String)
            Using stream = Global.System.Reflection.Assembly.GetCallingAssembly().GetManifestResourceStream(value)
                If stream Is Nothing Then
                    Throw New ArgumentException("The report definition '" & value & "' is not embedded in the calling assembly.")
                End If
                definition = XDocument.Load(stream)
            End Using
            resourceName = value
            values.Clear()
        End Set
    End Property

    Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
        For Each parameter In parameters
            If Not Declared("ReportParameter").Any(Function(p) p.@Name = parameter.Name) Then
                Throw New ArgumentException("An attempt was made to set the report parameter '" & parameter.Name & "', which is not declared in this report.")
            End If
            values(parameter.Name) = parameter.Value
        Next
    End Sub

    Friend Function Render() As String
        Dim text As New Text.StringBuilder
        For Each parameter In Declared("ReportParameter")
            Dim value As String = ""
            values.TryGetValue(parameter.@Name, value)
            text.AppendLine(Child(parameter, "Prompt") & ": " & value)
        Next
        For Each dataSet In Declared("DataSet")
            Dim fields = dataSet.Descendants().Where(Function(f) f.Name.LocalName = "Field").ToList()
            Dim source = DataSources.FirstOrDefault(Function(d) d.Name = dataSet.@Name)
            text.AppendLine()
            If source Is Nothing OrElse source.Value Is Nothing Then
                text.AppendLine("No data source named " & dataSet.@Name & ".")
                Continue For
            End If
            Dim formats = fields.Select(Function(f) FormatOf(f)).ToList()
            text.AppendLine(String.Join(vbTab, fields.Select(Function(f) f.@Name)))
            For Each item In CType(source.Value, IEnumerable)
                text.AppendLine(String.Join(vbTab, fields.Select(Function(f, i) Cell(item, f, formats(i)))))
            Next
        Next
        Return text.ToString()
    End Function

    Private Function Declared(localName As String) As IEnumerable(Of XElement)
        If definition Is Nothing Then
            Return Enumerable.Empty(Of XElement)()
        End If
        Return definition.Descendants().Where(Function(x) x.Name.LocalName = localName)
    End Function

    Private Shared Function Child(element As XElement, localName As String) As String
        Dim found = element.Elements().FirstOrDefault(Function(x) x.Name.LocalName = localName)
        Return If(found Is Nothing, "", found.Value)
    End Function

    ' The format of the report's text box that shows the field, if any.
    Private Function FormatOf(field As XElement) As String
        Dim shownBy = Declared("Textbox").FirstOrDefault(Function(t) t.Descendants().Any(Function(v) v.Name.LocalName = "Value" AndAlso v.Value = "=Fields!" & field.@Name & ".Value"))
        Return If(shownBy Is Nothing, "", shownBy.Descendants().Where(Function(x) x.Name.LocalName = "Format").Select(Function(x) x.Value).FirstOrDefault())
    End Function

    ' A field's value is read from the item's property named by its DataField.
    Private Shared Function Cell(item As Object, field As XElement, format As String) As String
        Dim value = item.GetType().GetProperty(Child(field, "DataField")).GetValue(item, Nothing)
        If format <> "" AndAlso TypeOf value Is IFormattable Then
            Return CType(value, IFormattable).ToString(format, Nothing)
        End If
        Return Convert.ToString(value)
    End Function

End Class

' Stand-in for the report viewer's data source: a name and the rows.
Public Class ReportDataSource
    Public Property Name As String
    Public Property Value As Object
End Class

' Stand-in for the report viewer's parameter: a name and its value.
Public Class ReportParameter
    Public ReadOnly Property Name As String
    Public ReadOnly Property Value As String

    Public Sub New(name As String, value As String)
        Me.Name = name
        Me.Value = value
    End Sub
End Class
