' Stand-in for AutoCAD, driven over COM by F_Main: AutoCAD, a CAD system, can't be had here.
' It holds only the members that F_Main calls. Documents.Open reads the ENTITIES section of an
' ASCII DXF file; any file it can't read so, a binary DWG among them, makes it throw.

Namespace Autodesk.AutoCAD.Interop

    <System.Runtime.InteropServices.ProgId("AutoCAD.Application.18")>
    Public Class AcadApplication

        Public Sub New()
            Documents = New AcadDocuments(Me)
        End Sub

        Public Property Visible As Boolean

        Public ReadOnly Property Documents As AcadDocuments

        ''' <summary>Nothing until a drawing is opened.</summary>
        Public Property ActiveDocument As AcadDocument
    End Class

    Public Class AcadDocuments

        Private ReadOnly pApplication As AcadApplication

        Friend Sub New(application As AcadApplication)
            pApplication = application
        End Sub

        ''' <summary>Opens the drawing and makes it the active document.</summary>
        Public Function Open(Name As String) As AcadDocument
            Dim pDocument As New AcadDocument(Path.GetFullPath(Name), ReadDxfEntities(Name))
            pApplication.ActiveDocument = pDocument
            Return pDocument
        End Function

        ''' <summary>
        ''' One entity per group-code-0 record of the ENTITIES section, named by its last
        ''' subclass marker (group code 100), else by its group-0 name.
        ''' </summary>
        Private Shared Function ReadDxfEntities(Name As String) As List(Of Common.AcadEntity)
            Dim lLines As String() = File.ReadAllLines(Name)
            If lLines.Length Mod 2 <> 0 Then Throw New InvalidDataException("Not an ASCII DXF file: " & Name)
            Dim lEntities As New List(Of Common.AcadEntity)
            Dim sSection As String = ""
            Dim sObjectName As String = Nothing
            For i As Integer = 0 To lLines.Length - 1 Step 2
                Dim lCode As Integer
                If Not Integer.TryParse(lLines(i).Trim, lCode) Then Throw New InvalidDataException("Not an ASCII DXF file: " & Name)
                Dim sValue As String = lLines(i + 1).Trim
                If lCode = 0 Then
                    If sObjectName IsNot Nothing Then lEntities.Add(New Common.AcadEntity(sObjectName))
                    sObjectName = If(sSection = "ENTITIES" AndAlso sValue <> "ENDSEC", sValue, Nothing)
                    If sValue = "ENDSEC" Then sSection = ""
                    If sValue = "SECTION" Then sSection = sValue ' its name follows under group code 2
                ElseIf lCode = 2 AndAlso sSection = "SECTION" Then
                    sSection = sValue
                ElseIf lCode = 100 AndAlso sObjectName IsNot Nothing Then
                    sObjectName = sValue
                End If
            Next
            Return lEntities
        End Function
    End Class

    Public Class AcadDocument

        Friend Sub New(fullName As String, modelSpace As List(Of Common.AcadEntity))
            Me.FullName = fullName
            Database = New AcadDatabase(modelSpace)
        End Sub

        Public ReadOnly Property FullName As String

        Public ReadOnly Property Database As AcadDatabase
    End Class

    Public Class AcadDatabase

        Friend Sub New(modelSpace As List(Of Common.AcadEntity))
            Me.ModelSpace = modelSpace
        End Sub

        Public ReadOnly Property ModelSpace As IEnumerable(Of Common.AcadEntity)
    End Class
End Namespace

Namespace Autodesk.AutoCAD.Interop.Common

    Public Class AcadEntity

        Friend Sub New(objectName As String)
            Me.ObjectName = objectName
        End Sub

        Public ReadOnly Property ObjectName As String
    End Class
End Namespace
