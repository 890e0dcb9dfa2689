<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Main
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CMD_StartAutoCAD = New System.Windows.Forms.Button()
        Me.CMD_OpenDrawing = New System.Windows.Forms.Button()
        Me.TXT_DrawingFileName = New System.Windows.Forms.TextBox()
        Me.TTMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMD_EvalDrawing = New System.Windows.Forms.Button()
        Me.TXT_DrawingInfo = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'CMD_StartAutoCAD
        '
        Me.CMD_StartAutoCAD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_StartAutoCAD.Location = New System.Drawing.Point(2, 2)
        Me.CMD_StartAutoCAD.Name = "CMD_StartAutoCAD"
        Me.CMD_StartAutoCAD.Size = New System.Drawing.Size(645, 22)
        Me.CMD_StartAutoCAD.TabIndex = 0
        Me.CMD_StartAutoCAD.Text = "Start AutoCAD"
        Me.TTMain.SetToolTip(Me.CMD_StartAutoCAD, "Start AutoCAD or connect to an existing AutoCAD-instance")
        Me.CMD_StartAutoCAD.UseVisualStyleBackColor = True
        '
        'CMD_OpenDrawing
        '
        Me.CMD_OpenDrawing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_OpenDrawing.Location = New System.Drawing.Point(532, 24)
        Me.CMD_OpenDrawing.Name = "CMD_OpenDrawing"
        Me.CMD_OpenDrawing.Size = New System.Drawing.Size(115, 22)
        Me.CMD_OpenDrawing.TabIndex = 1
        Me.CMD_OpenDrawing.Text = "Load drawing"
        Me.TTMain.SetToolTip(Me.CMD_OpenDrawing, "Opens and activates a drawing")
        Me.CMD_OpenDrawing.UseVisualStyleBackColor = True
        '
        'TXT_DrawingFileName
        '
        Me.TXT_DrawingFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_DrawingFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DrawingFileName.Location = New System.Drawing.Point(3, 25)
        Me.TXT_DrawingFileName.Name = "TXT_DrawingFileName"
        Me.TXT_DrawingFileName.Size = New System.Drawing.Size(529, 20)
        Me.TXT_DrawingFileName.TabIndex = 2
        Me.TTMain.SetToolTip(Me.TXT_DrawingFileName, "Filename to open (incl. path)")
        '
        'CMD_EvalDrawing
        '
        Me.CMD_EvalDrawing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_EvalDrawing.Location = New System.Drawing.Point(2, 46)
        Me.CMD_EvalDrawing.Name = "CMD_EvalDrawing"
        Me.CMD_EvalDrawing.Size = New System.Drawing.Size(645, 22)
        Me.CMD_EvalDrawing.TabIndex = 3
        Me.CMD_EvalDrawing.Text = "Analyse active Drawing"
        Me.TTMain.SetToolTip(Me.CMD_EvalDrawing, "Get infos from current drawing")
        Me.CMD_EvalDrawing.UseVisualStyleBackColor = True
        '
        'TXT_DrawingInfo
        '
        Me.TXT_DrawingInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_DrawingInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DrawingInfo.Location = New System.Drawing.Point(3, 69)
        Me.TXT_DrawingInfo.Multiline = True
        Me.TXT_DrawingInfo.Name = "TXT_DrawingInfo"
        Me.TXT_DrawingInfo.Size = New System.Drawing.Size(643, 249)
        Me.TXT_DrawingInfo.TabIndex = 4
        Me.TTMain.SetToolTip(Me.TXT_DrawingInfo, "Filename to open (incl. path)")
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 320)
        Me.Controls.Add(Me.TXT_DrawingInfo)
        Me.Controls.Add(Me.CMD_EvalDrawing)
        Me.Controls.Add(Me.TXT_DrawingFileName)
        Me.Controls.Add(Me.CMD_OpenDrawing)
        Me.Controls.Add(Me.CMD_StartAutoCAD)
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "F_Main"
        Me.Text = "F_Main"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CMD_StartAutoCAD As System.Windows.Forms.Button
    Friend WithEvents TTMain As System.Windows.Forms.ToolTip
    Friend WithEvents CMD_OpenDrawing As System.Windows.Forms.Button
    Friend WithEvents TXT_DrawingFileName As System.Windows.Forms.TextBox
    Friend WithEvents CMD_EvalDrawing As System.Windows.Forms.Button
    Friend WithEvents TXT_DrawingInfo As System.Windows.Forms.TextBox
End Class
