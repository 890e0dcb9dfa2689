Public Class F_MainTests

    ''' <summary>
    ''' Clicks the named button of the shown form and returns the text of the message box that the
    ''' click shows, or Nothing. MsgBox blocks in a modal loop, so a timer started before the click
    ''' finds Mono's message box form there, reads its private msgbox_text and closes it.
    ''' </summary>
    Private Shared Function ClickAndReadMsgBox(pForm As Form, sButtonName As String) As String
        Dim sText As String = Nothing
        Using pTimer As New Timer With {.Interval = 50}
            AddHandler pTimer.Tick,
                Sub()
                    For Each pOpen As Form In Application.OpenForms
                        Dim pField = pOpen.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        If pField IsNot Nothing Then
                            sText = pField.GetValue(pOpen)
                            pOpen.Close()
                            Exit For
                        End If
                    Next
                End Sub
            pTimer.Start()
            CType(pForm.Controls(sButtonName), Button).PerformClick()
        End Using
        Return sText
    End Function

    Private Shared Function ShowMain() As F_Main
        Dim pForm As New F_Main
        pForm.Show()
        Application.DoEvents()
        Return pForm
    End Function

    <Fact>
    Public Sub BeforeStart_LoadAndAnalyseAskToStartAutoCAD()
        Using pForm As F_Main = ShowMain()
            pForm.Controls("TXT_DrawingFileName").Text = "plan.dxf"
            pForm.Controls("TXT_DrawingInfo").Text = "as it was"
            Assert.StartsWith("Please start AutoCAD first", ClickAndReadMsgBox(pForm, "CMD_OpenDrawing"))
            Assert.StartsWith("Please start AutoCAD first", ClickAndReadMsgBox(pForm, "CMD_EvalDrawing"))
            Assert.Equal("as it was", pForm.Controls("TXT_DrawingInfo").Text)
        End Using
    End Sub
End Class
