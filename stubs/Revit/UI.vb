' Stand-in for the Revit API (Autodesk.Revit.Attributes, ApplicationServices, Creation and the
' RevitAPIUI assembly's Autodesk.Revit.UI), written for 001_SymeZa: Revit is not to be had here.
' Only the members that the add-in calls, and what a host needs to hand a command its document.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure

Namespace Autodesk.Revit.Attributes
    Public Enum TransactionMode
        Manual = 1
    End Enum
    Public Enum RegenerationOption
        Manual = 1
    End Enum
    Public Enum JournalingMode
        UsingCommandData = 0
    End Enum

    <AttributeUsage(AttributeTargets.Class)>
    Public Class TransactionAttribute
        Inherits Attribute
        Public Sub New(mode As TransactionMode)
            Me.Mode = mode
        End Sub
        Public ReadOnly Property Mode As TransactionMode
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class RegenerationAttribute
        Inherits Attribute
        Public Sub New([option] As RegenerationOption)
            Me.Option = [option]
        End Sub
        Public ReadOnly Property [Option] As RegenerationOption
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class JournalingAttribute
        Inherits Attribute
        Public Sub New(mode As JournalingMode)
            Me.Mode = mode
        End Sub
        Public ReadOnly Property Mode As JournalingMode
    End Class
End Namespace

Namespace Autodesk.Revit.ApplicationServices
    Public Class Application
        ' Opens a family file (see DB.Document.New(String)).
        Public Function OpenDocumentFile(fileName As String) As DB.Document
            Return New DB.Document(fileName)
        End Function
    End Class
End Namespace

Namespace Autodesk.Revit.Creation
    Public Class Document
        Private ReadOnly _document As DB.Document
        Friend Sub New(document As DB.Document)
            _document = document
        End Sub

        Public Function NewFamilyInstance(location As XYZ, symbol As FamilySymbol, level As Level, structuralType As StructuralType) As FamilyInstance
            If Not symbol.IsActive Then Throw New InvalidOperationException("The family symbol is not active.")
            ' The structuralType argument is ignored in this stub, whereas Revit uses it to set
            ' the new instance's structural type.
            Return New FamilyInstance(_document, symbol, location, level)
        End Function

        Public Function NewFamilyInstance(location As XYZ, symbol As FamilySymbol, structuralType As StructuralType) As FamilyInstance
            Return NewFamilyInstance(location, symbol, Nothing, structuralType)
        End Function
    End Class

    Public Class FamilyItemFactory
        Private ReadOnly _document As DB.Document
        Friend Sub New(document As DB.Document)
            _document = document
        End Sub

        Public Function NewExtrusion(isSolid As Boolean, profile As CurveArrArray, sketchPlane As SketchPlane, [end] As Double) As Extrusion
            Return New Extrusion(_document, isSolid, profile, sketchPlane, [end])
        End Function
    End Class
End Namespace

Namespace Autodesk.Revit.UI
    Public Enum Result
        Failed = -1
        Succeeded = 0
        Cancelled = 1
    End Enum

    Public Interface IExternalCommand
        Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result
    End Interface

    ' Revit fills this in when it runs a command; a host stand-in sets Application.
    Public Class ExternalCommandData
        ''' <summary>
        ''' Settable here so a host can hand a command its application; in Revit this property is
        ''' read-only.
        ''' </summary>
        Public Property Application As UIApplication
    End Class

    Public Class UIApplication
        Public Sub New(application As ApplicationServices.Application)
            Me.Application = application
        End Sub
        Public ReadOnly Property Application As ApplicationServices.Application
        Public Property ActiveUIDocument As UIDocument
    End Class

    Public Class UIDocument
        Public Sub New(document As DB.Document)
            Me.Document = document
        End Sub
        Public ReadOnly Property Document As DB.Document
    End Class

    Public Class TaskDialog
        Public Shared Sub Show(title As String, mainInstruction As String)
            ' Shows a plain Windows Forms message box and returns nothing, whereas Revit's
            ' TaskDialog.Show displays a Revit task dialog and returns a TaskDialogResult.
            System.Windows.Forms.MessageBox.Show(mainInstruction, title)
        End Sub
    End Class
End Namespace

Namespace Autodesk.Revit.UI.Selection
    ' The add-in imports this namespace and uses nothing from it.
    Public Class Selection
    End Class
End Namespace
