' Drives AutoCAD through its COM automation interface from a Windows form. One button attaches to
' a running AutoCAD or launches one and stores the application object in pAcadAppCOM. A second
' button opens a DXF or DWG file in it, and a third counts the entities in model space by object
' name. The open and count handlers refuse to run until that field is set, so the start button
' must be used first.
Imports System.Runtime.InteropServices ' Service library for COM
Public Class F_Main

    Const AcProcessName As String = "acad.exe"
    ''' <summary>
    ''' ProgID used both to attach to a running instance and to create a new one.
    ''' </summary>
    Const AcActiveAppID As String = "AutoCAD.Application.18"
    ''' <summary>
    ''' Stays Nothing until a start succeeds, because it is assigned only after Visible is set
    ''' without error.
    ''' </summary>
    Dim pAcadAppCOM As Autodesk.AutoCAD.Interop.AcadApplication = Nothing

    Private Sub CMD_StartAutoCAD_Click(sender As System.Object, e As System.EventArgs) Handles CMD_StartAutoCAD.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' connect to a running AutoCAD, else start a new one
            Dim pAcadApp As Autodesk.AutoCAD.Interop.AcadApplication
            ' The file name is reduced to "acad" for the lookup. If the running instance has not
            ' registered this ProgID, GetActiveObject throws and the catch reports it.
            If Process.GetProcessesByName(IO.Path.GetFileNameWithoutExtension(AcProcessName)).Length > 0 Then
                pAcadApp = Marshal.GetActiveObject(AcActiveAppID)
            Else
                pAcadApp = CreateObject(AcActiveAppID)
            End If
            pAcadApp.Visible = True
            pAcadAppCOM = pAcadApp
        Catch ex As Exception
            MsgBox("Unknown error while starting AutoCAD." & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

        ' Placed after the Try block so the cursor is restored on both success and error.
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CMD_OpenDrawing_Click(sender As System.Object, e As System.EventArgs) Handles CMD_OpenDrawing.Click
        If pAcadAppCOM Is Nothing Then
            MsgBox("Please start AutoCAD first")
            Exit Sub
        End If
        Dim sFileName As String = TXT_DrawingFileName.Text.Trim
        If sFileName.Length = 0 Then
            MsgBox("No filename defined.")
            Exit Sub
        End If
        If Not My.Computer.FileSystem.FileExists(sFileName) Then
            MsgBox("File does not exist: '" & sFileName & "'")
            Exit Sub
        End If
        ' Case-insensitive extension check: "plan.dwg" passes, "plan.dwt" is rejected.
        If Not (sFileName.ToUpper().EndsWith(".DXF") OrElse sFileName.ToUpper.EndsWith(".DWG")) Then
            MsgBox("File '" & sFileName & "' is not DXF- or DWG-file.")
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.WaitCursor

            ' now we can open the drawing
            pAcadAppCOM.Documents.Open(sFileName)

            Me.Cursor = Cursors.Default

            ' Confirms only when the active document's full path equals the typed name ignoring
            ' case, so a relative path gives no message even if the open worked.
            If pAcadAppCOM.ActiveDocument.FullName.ToUpper = sFileName.ToUpper Then
                MsgBox("File '" & sFileName & "' opened and active")
            End If
        Catch ex As Exception
            MsgBox("Unknown error while opening a drawing." & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CMD_EvalDrawing_Click(sender As System.Object, e As System.EventArgs) Handles CMD_EvalDrawing.Click

        If pAcadAppCOM Is Nothing Then
            MsgBox("Please start AutoCAD first.")
            Exit Sub
        End If
        If pAcadAppCOM.ActiveDocument Is Nothing Then
            MsgBox("Please load a drawing into AutoCAD.")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        TXT_DrawingInfo.Text = pAcadAppCOM.ActiveDocument.FullName & vbNewLine & "Testing"

        ' iterate through the model space
        Dim lCount As Integer = 0
        Dim lObjectNameList As New Dictionary(Of String, Integer)
        For Each pEntity As Autodesk.AutoCAD.Interop.Common.AcadEntity In pAcadAppCOM.ActiveDocument.Database.ModelSpace
            lCount += 1
            ' The loop blocks the UI thread, so every 100th entity adds a dot and Refresh forces a
            ' repaint.
            If lCount Mod 100 = 0 Then
                TXT_DrawingInfo.AppendText(".")
                TXT_DrawingInfo.Refresh()
            End If
            Dim sObjectName As String = pEntity.ObjectName ' work on the string once and not twice
            ' Tallies each distinct object name, starting at 1 on first sight.
            If lObjectNameList.ContainsKey(sObjectName) Then
                lObjectNameList(sObjectName) += 1
            Else
                lObjectNameList.Add(sObjectName, 1)
            End If
        Next

        ' Replaces the progress dots with the final report.
        TXT_DrawingInfo.Text = pAcadAppCOM.ActiveDocument.FullName & vbNewLine
        If lObjectNameList.Count = 0 Then
            TXT_DrawingInfo.AppendText("0 objects found")
        Else
            ' display the information
            Dim lText As String = ""
            For Each mEntry As KeyValuePair(Of String, Integer) In lObjectNameList
                ' One line per distinct object name, e.g. three lines give "AcDbLine .... 3".
                lText &= mEntry.Key & " .... " & mEntry.Value.ToString & vbNewLine
            Next
            TXT_DrawingInfo.AppendText(lText)
        End If

        Me.Cursor = Cursors.Default

    End Sub
End Class
