' Stand-in for the Revit API (Autodesk.Revit.DB), written for 001_SymeZa: Revit is not to be had
' here. Only the members that the add-in and its host example call; a document keeps its elements
' in memory, and a family file is a text file of "key=value" lines (see Document.New(String)).
Imports System.IO

Namespace Autodesk.Revit.DB

    Public Enum BuiltInCategory
        INVALID = -1
        OST_StructuralFoundation = -2001300
    End Enum

    Public Enum BuiltInParameter
        MATERIAL_ID_PARAM
        REBAR_SHAPE_PARAM_H
        REBAR_SHAPE_PARAM_R
    End Enum

    Public Class ElementId
        Public Sub New(id As Integer)
            IntegerValue = id
        End Sub
        Public ReadOnly Property IntegerValue As Integer
        Public Shared ReadOnly Property InvalidElementId As New ElementId(-1)
    End Class

    Public Class ElementSet
    End Class

    Public Class Element
        Private _name As String = ""
        ' The element this one depends on (its family, its type or its host): deleting that
        ' deletes this one too.
        Friend Parent As Element
        Friend Category As BuiltInCategory = BuiltInCategory.INVALID
        Friend Params As New Dictionary(Of String, Parameter)

        Friend Sub New(document As Document)
            _Document = document
            Register()
        End Sub

        ' Gives this element, or a copy made of it, its own id and parameters in its document.
        Private Sub Register()
            _Id = New ElementId(Document.NextId())
            Params = Params.ToDictionary(Function(p) p.Key, Function(p) New Parameter With {.Value = p.Value.Value})
            Document.Elements.Add(Me)
        End Sub

        Friend Function Copy() As Element
            Dim e = DirectCast(MemberwiseClone(), Element)
            e.Register()
            Return e
        End Function

        ' Moves the element's geometry by f (a rotation or a reflection); mirrored tells a reflection.
        Friend Overridable Sub Map(f As Func(Of XYZ, XYZ), mirrored As Boolean)
        End Sub

        Public ReadOnly Property Document As Document
        Public ReadOnly Property Id As ElementId

        Public Overridable Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        ' A parameter of the family or one that the project binds to this class; Nothing otherwise.
        Public Function LookupParameter(name As String) As Global.Autodesk.Revit.DB.Parameter
            Dim p As Global.Autodesk.Revit.DB.Parameter = Nothing
            Dim cls As Type = Nothing
            If Not Params.TryGetValue(name, p) AndAlso Document.ProjectParameters.TryGetValue(name, cls) AndAlso cls.IsInstanceOfType(Me) Then
                p = New Global.Autodesk.Revit.DB.Parameter()
                Params.Add(name, p)
            End If
            Return p
        End Function

        ' Built-in and shared parameters are made on first use.
        Public ReadOnly Property Parameter(parameterId As BuiltInParameter) As Global.Autodesk.Revit.DB.Parameter
            Get
                Return Stored(parameterId.ToString())
            End Get
        End Property

        Public ReadOnly Property Parameter(guid As Guid) As Global.Autodesk.Revit.DB.Parameter
            Get
                Return Stored(guid.ToString())
            End Get
        End Property

        Private Function Stored(key As String) As Global.Autodesk.Revit.DB.Parameter
            If Not Params.ContainsKey(key) Then Params.Add(key, New Global.Autodesk.Revit.DB.Parameter())
            Return Params(key)
        End Function

        Public Overridable Function GetTypeId() As ElementId
            Return ElementId.InvalidElementId
        End Function

        Public Function GetDependentElements(filter As ElementFilter) As IList(Of ElementId)
            Return Document.Elements.Where(Function(e) e.Parent Is Me AndAlso filter.Passes(e)).Select(Function(e) e.Id).ToList()
        End Function
    End Class

    Public Class Parameter
        Friend Value As Object

        Public Function [Set](value As Double) As Boolean
            Me.Value = value
            Return True
        End Function
        Public Function [Set](value As Integer) As Boolean
            Me.Value = value
            Return True
        End Function
        Public Function [Set](value As String) As Boolean
            Me.Value = value
            Return True
        End Function
        Public Function [Set](value As ElementId) As Boolean
            Me.Value = value
            Return True
        End Function

        Public ReadOnly Property HasValue As Boolean
            Get
                Return Value IsNot Nothing
            End Get
        End Property

        Public Function AsDouble() As Double
            Return If(TypeOf Value Is Double OrElse TypeOf Value Is Integer, CDbl(Value), 0)
        End Function
        Public Function AsString() As String
            Return TryCast(Value, String)
        End Function
        Public Function AsElementId() As ElementId
            Return TryCast(Value, ElementId)
        End Function
    End Class

    Public Class Document
        Friend ReadOnly Elements As New List(Of Element)
        Friend ReadOnly ProjectParameters As New Dictionary(Of String, Type)
        Friend OpenTransaction As Transaction
        Private _lastId As Integer
        ' What a family file holds: its category, its types, its rebar shapes and its parameters.
        Private _category As BuiltInCategory = BuiltInCategory.INVALID
        Private ReadOnly _types As New List(Of String), _shapes As New List(Of String), _parameters As New List(Of String)

        ' A new, empty project.
        Public Sub New()
            Create = New Creation.Document(Me)
        End Sub

        ' Opens a family file: lines "category=OST_...", "type=<type name>", "shape=<rebar shape
        ' name>" and "parameter=<instance parameter name>"; other lines are ignored.
        Friend Sub New(fileName As String)
            Me.New()
            IsFamilyDocument = True
            FamilyCreate = New Creation.FamilyItemFactory(Me)
            PathName = fileName
            For Each line In File.ReadAllLines(fileName)
                Dim kv = line.Split({"="c}, 2)
                If kv.Length < 2 Then Continue For
                Select Case kv(0).Trim()
                    Case "category" : _category = CType([Enum].Parse(GetType(BuiltInCategory), kv(1).Trim()), BuiltInCategory)
                    Case "type" : _types.Add(kv(1).Trim())
                    Case "shape" : _shapes.Add(kv(1).Trim())
                    Case "parameter" : _parameters.Add(kv(1).Trim())
                End Select
            Next
        End Sub

        Friend Function NextId() As Integer
            _lastId += 1
            Return _lastId
        End Function

        Public ReadOnly Property Create As Creation.Document
        Public ReadOnly Property FamilyCreate As Creation.FamilyItemFactory
        Public ReadOnly Property IsFamilyDocument As Boolean
        Public ReadOnly Property PathName As String = ""

        Public ReadOnly Property Title As String
            Get
                Return Path.GetFileNameWithoutExtension(PathName)
            End Get
        End Property

        ' Host side: lets elements of the class elementClass answer LookupParameter(name).
        Public Sub AddProjectParameter(name As String, elementClass As Type)
            ProjectParameters(name) = elementClass
        End Sub

        Public Function GetElement(id As ElementId) As Element
            If id Is Nothing Then Return Nothing
            Return Elements.FirstOrDefault(Function(e) e.Id.IntegerValue = id.IntegerValue)
        End Function

        ' Deletes the element and all that depends on it; returns their ids.
        Public Function Delete(elementId As ElementId) As ICollection(Of ElementId)
            Dim element = GetElement(elementId)
            If element Is Nothing Then Throw New ArgumentException("The element does not exist in the document.")
            Dim deleted As New List(Of ElementId)
            Remove(element, deleted)
            Return deleted
        End Function

        Private Sub Remove(element As Element, deleted As List(Of ElementId))
            Elements.Remove(element)
            deleted.Add(element.Id)
            For Each e In Elements.Where(Function(d) d.Parent Is element).ToList()
                Remove(e, deleted)
            Next
        End Sub

        Public Sub Regenerate()
        End Sub

        Public Function LoadFamily(filename As String, ByRef family As Family) As Boolean
            family = Nothing
            If Not File.Exists(filename) Then Return False
            family = New Document(filename).LoadFamily(Me)
            Return True
        End Function

        ' Loads this family document into a project: a Family named after the file, its types
        ' (one named like the family when the file lists neither types nor shapes) and its rebar
        ' shapes.
        Public Function LoadFamily(targetDocument As Document) As Family
            Dim family As New Family(targetDocument) With {.Name = Title, .Category = _category}
            family.ParameterNames.AddRange(_parameters)
            For Each n In If(_types.Count + _shapes.Count > 0, _types, New List(Of String) From {Title})
                Dim symbol As New FamilySymbol(targetDocument) With {.Name = n, .Parent = family, .Category = _category}
            Next
            For Each shapeName In _shapes
                Dim shape As New [Structure].RebarShape(targetDocument) With {.Name = shapeName, .Parent = family}
            Next
            Return family
        End Function

        Public Sub SaveAs(filepath As String)
            If File.Exists(filepath) Then Throw New InvalidOperationException("The file already exists: " & filepath)
            Dim lines As New List(Of String) From {"category=" & _category.ToString()}
            lines.AddRange(_types.Select(Function(s) "type=" & s))
            lines.AddRange(_shapes.Select(Function(s) "shape=" & s))
            lines.AddRange(_parameters.Select(Function(s) "parameter=" & s))
            File.WriteAllLines(filepath, lines)
            _PathName = filepath
        End Sub

        Public Function Close() As Boolean
            Return True
        End Function
    End Class

    ' One transaction may be open in a document at a time; a committed one may be started again.
    Public Class Transaction
        Implements IDisposable
        Private ReadOnly _document As Document

        Public Sub New(document As Document)
            _document = document
        End Sub
        Public Sub New(document As Document, name As String)
            Me.New(document)
        End Sub

        Public Sub Start()
            If _document.OpenTransaction IsNot Nothing Then Throw New InvalidOperationException("Another transaction is already open in the document.")
            _document.OpenTransaction = Me
        End Sub
        Public Sub Start(name As String)
            Start()
        End Sub

        Public Sub Commit()
            If _document.OpenTransaction IsNot Me Then Throw New InvalidOperationException("The transaction has not been started.")
            _document.OpenTransaction = Nothing
        End Sub

        ' Revit rolls an open transaction back here; the stand-in keeps no undo and just ends it.
        Public Sub Dispose() Implements IDisposable.Dispose
            If _document.OpenTransaction Is Me Then _document.OpenTransaction = Nothing
        End Sub
    End Class

    Public MustInherit Class ElementFilter
        Friend MustOverride Function Passes(e As Element) As Boolean
    End Class

    Public Class ElementClassFilter
        Inherits ElementFilter
        Private ReadOnly _type As Type
        Public Sub New(type As Type)
            _type = type
        End Sub
        Friend Overrides Function Passes(e As Element) As Boolean
            Return _type.IsInstanceOfType(e)
        End Function
    End Class

    ' Each filter narrows this collector itself; enumerating reads the document's elements then.
    Public Class FilteredElementCollector
        Implements IEnumerable(Of Element)
        Private ReadOnly _document As Document
        Private ReadOnly _filters As New List(Of Func(Of Element, Boolean))

        Public Sub New(document As Document)
            _document = document
        End Sub

        Public Function OfClass(type As Type) As FilteredElementCollector
            _filters.Add(Function(e) type.IsInstanceOfType(e))
            Return Me
        End Function

        Public Function OfCategory(category As BuiltInCategory) As FilteredElementCollector
            _filters.Add(Function(e) e.Category = category)
            Return Me
        End Function

        Public Function ToElements() As IList(Of Element)
            Return _document.Elements.Where(Function(e) _filters.All(Function(f) f(e))).ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Element) Implements IEnumerable(Of Element).GetEnumerator
            Return ToElements().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
