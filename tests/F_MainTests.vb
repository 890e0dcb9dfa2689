''' <summary>
''' Tests F_Main end to end by showing a fresh form, clicking its buttons by control name and
''' checking either the message box text or the drawing info box. Drawings are small ASCII DXF files
''' written into a temp directory that belongs to one test-class instance; Dispose deletes it with
''' its contents. The form expects AutoCAD to be started, then a drawing loaded, then the drawing
''' analysed, and the tests check what each button reports when an earlier step was skipped.
''' </summary>
Public Class F_MainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this initializer gives every test its own
    ''' directory, and the Guid name keeps parallel or repeated runs apart.
    ''' </summary>
    Private ReadOnly sTempDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(sTempDir, True)
    End Sub

    ''' <summary>
    ''' Clicks the named button of the shown form and returns the text of the message box that the
    ''' click shows, or Nothing. MsgBox blocks in a modal loop, so a timer started before the click
    ''' finds Mono's message box form there, reads its private msgbox_text and closes it.
    ''' </summary>
    Private Shared Function ClickAndReadMsgBox(pForm As Form, sButtonName As String) As String
        Dim sText As String = Nothing
        ' The WinForms timer ticks on the UI thread, which the modal MsgBox loop keeps pumping. If
        ' the click shows no box, the handler returns, the timer is disposed unfired and sText
        ' stays Nothing, which lets tests assert that no message was shown.
        Using pTimer As New Timer With {.Interval = 50}
            AddHandler pTimer.Tick,
                Sub()
                    For Each pOpen As Form In Application.OpenForms
                        ' Only the message box form has this field, so F_Main and other open forms
                        ' are passed over.
                        Dim pField = pOpen.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        If pField IsNot Nothing Then
                            sText = pField.GetValue(pOpen)
                            pOpen.Close()
                            Exit For
                        End If
                    Next
                End Sub
            pTimer.Start()
            ' PerformClick runs the click handler synchronously, so this returns only after any
            ' message box has been closed.
            CType(pForm.Controls(sButtonName), Button).PerformClick()
        End Using
        Return sText
    End Function

    Private Shared Function ShowMain() As F_Main
        Dim pForm As New F_Main
        pForm.Show()
        ' DoEvents lets pending messages from Show run before the first click.
        Application.DoEvents()
        Return pForm
    End Function

    ''' <summary>Writes an ASCII DXF whose ENTITIES section holds one entity per given type and subclass.</summary>
    Private Function WriteDxf(sName As String, ParamArray lEntities As String()()) As String
        Dim lLines As New List(Of String) From {"0", "SECTION", "2", "ENTITIES"}
        For Each lEntity As String() In lEntities
            ' Each record is a type name, the generic AcDbEntity marker, layer "0", then the
            ' specific subclass. The reader keeps the last group-100 value, so {"LINE",
            ' "AcDbLine"} is counted as AcDbLine.
            lLines.AddRange({"0", lEntity(0), "100", "AcDbEntity", "8", "0", "100", lEntity(1)})
        Next
        ' ENDSEC closes the ENTITIES section, so EOF is not taken as an entity.
        lLines.AddRange({"0", "ENDSEC", "0", "EOF"})
        Dim sFileName As String = IO.Path.Combine(sTempDir, sName)
        IO.File.WriteAllLines(sFileName, lLines)
        Return sFileName
    End Function

    ''' <summary>Starts AutoCAD, types the file name and clicks "Load drawing"; returns its message.</summary>
    Private Shared Function StartAndLoad(pForm As F_Main, sFileName As String) As String
        Assert.Null(ClickAndReadMsgBox(pForm, "CMD_StartAutoCAD"))
        pForm.Controls("TXT_DrawingFileName").Text = sFileName
        Return ClickAndReadMsgBox(pForm, "CMD_OpenDrawing")
    End Function

    <Fact>
    Public Sub BeforeStart_LoadAndAnalyseAskToStartAutoCAD()
        Using pForm As F_Main = ShowMain()
            pForm.Controls("TXT_DrawingFileName").Text = "plan.dxf"
            pForm.Controls("TXT_DrawingInfo").Text = "as it was"
            Assert.StartsWith("Please start AutoCAD first", ClickAndReadMsgBox(pForm, "CMD_OpenDrawing"))
            Assert.StartsWith("Please start AutoCAD first", ClickAndReadMsgBox(pForm, "CMD_EvalDrawing"))
            ' Neither refusal may touch the info box.
            Assert.Equal("as it was", pForm.Controls("TXT_DrawingInfo").Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartAutoCAD_ThenAnalyseAsksForADrawing()
        Using pForm As F_Main = ShowMain()
            Assert.Null(ClickAndReadMsgBox(pForm, "CMD_StartAutoCAD"))
            ' AutoCAD is running but ActiveDocument is still Nothing.
            Assert.Equal("Please load a drawing into AutoCAD.", ClickAndReadMsgBox(pForm, "CMD_EvalDrawing"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadDrawing_OpensDxf()
        Dim sFileName As String = WriteDxf("plan.dxf", {"LINE", "AcDbLine"})
        Using pForm As F_Main = ShowMain()
            ' sFileName is already a full path, so it matches both the name as typed and the
            ' document's FullName.
            Assert.Equal("File '" & sFileName & "' opened and active", StartAndLoad(pForm, sFileName))
        End Using
    End Sub

    <Fact>
    Public Sub LoadDrawing_RejectsEmptyMissingForeignAndUnreadableFiles()
        Dim sMissing As String = IO.Path.Combine(sTempDir, "missing.dxf")
        Dim sText As String = IO.Path.Combine(sTempDir, "notes.txt")
        IO.File.WriteAllText(sText, "notes")
        Dim sDwg As String = IO.Path.Combine(sTempDir, "binary.dwg")
        IO.File.WriteAllBytes(sDwg, {&H41, &H43, &H31, &H30, &H32, &H37, 0, 0, 1, &HFF})
        Using pForm As F_Main = ShowMain()
            ' A name of only whitespace counts as no name.
            Assert.Equal("No filename defined.", StartAndLoad(pForm, "  "))
            Assert.Equal("File does not exist: '" & sMissing & "'", StartAndLoad(pForm, sMissing))
            Assert.Equal("File '" & sText & "' is not DXF- or DWG-file.", StartAndLoad(pForm, sText))
            ' These bytes are not group-code and value line pairs, so the DXF reader throws inside
            ' Open and the form reports its generic error.
            Assert.StartsWith("Unknown error while opening a drawing.", StartAndLoad(pForm, sDwg))
        End Using
    End Sub

    <Fact>
    Public Sub AnalyseActiveDrawing_CountsEntitiesPerObjectName()
        ' With two lines and one circle, the counts should come out as AcDbLine 2 and AcDbCircle
        ' 1.
        Dim sFileName As String = WriteDxf("plan.dxf", {"LINE", "AcDbLine"}, {"CIRCLE", "AcDbCircle"}, {"LINE", "AcDbLine"})
        Using pForm As F_Main = ShowMain()
            StartAndLoad(pForm, sFileName)
            Assert.Null(ClickAndReadMsgBox(pForm, "CMD_EvalDrawing"))
            Dim sInfo As String = pForm.Controls("TXT_DrawingInfo").Text
            Assert.StartsWith(sFileName & vbNewLine, sInfo)
            Assert.Contains("AcDbLine .... 2" & vbNewLine, sInfo)
            Assert.Contains("AcDbCircle .... 1" & vbNewLine, sInfo)
        End Using
    End Sub

    <Fact>
    Public Sub AnalyseActiveDrawing_ReportsAnEmptyModelSpace()
        Using pForm As F_Main = ShowMain()
            ' With no entities given, the ENTITIES section holds only ENDSEC, so ModelSpace is
            ' empty.
            StartAndLoad(pForm, WriteDxf("empty.dxf"))
            Assert.Null(ClickAndReadMsgBox(pForm, "CMD_EvalDrawing"))
            Assert.EndsWith("0 objects found", pForm.Controls("TXT_DrawingInfo").Text)
        End Using
    End Sub
End Class
