<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogTexts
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
        Me.txLog = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lvLogs = New System.Windows.Forms.ListView()
        Me.Logs = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdTxUp = New System.Windows.Forms.Button()
        Me.cmdTxDown = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txLog
        '
        Me.txLog.AcceptsTab = True
        Me.txLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txLog.BackColor = System.Drawing.SystemColors.Window
        Me.txLog.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txLog.Location = New System.Drawing.Point(422, 12)
        Me.txLog.Multiline = True
        Me.txLog.Name = "txLog"
        Me.txLog.ReadOnly = True
        Me.txLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txLog.Size = New System.Drawing.Size(454, 475)
        Me.txLog.TabIndex = 0
        Me.txLog.Text = "This is a Test" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "--------------------------------" &
    "------"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(794, 493)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(82, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lvLogs
        '
        Me.lvLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLogs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Logs, Me.Status})
        Me.lvLogs.FullRowSelect = True
        Me.lvLogs.GridLines = True
        Me.lvLogs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvLogs.HideSelection = False
        Me.lvLogs.Location = New System.Drawing.Point(7, 11)
        Me.lvLogs.MultiSelect = False
        Me.lvLogs.Name = "lvLogs"
        Me.lvLogs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lvLogs.Size = New System.Drawing.Size(405, 475)
        Me.lvLogs.TabIndex = 2
        Me.lvLogs.UseCompatibleStateImageBehavior = False
        Me.lvLogs.View = System.Windows.Forms.View.Details
        '
        'Logs
        '
        Me.Logs.Text = "Logs"
        Me.Logs.Width = 160
        '
        'Status
        '
        Me.Status.Text = "Status"
        Me.Status.Width = 200
        '
        'cmdTxUp
        '
        Me.cmdTxUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTxUp.Location = New System.Drawing.Point(422, 493)
        Me.cmdTxUp.Name = "cmdTxUp"
        Me.cmdTxUp.Size = New System.Drawing.Size(72, 25)
        Me.cmdTxUp.TabIndex = 3
        Me.cmdTxUp.Text = "Up"
        Me.cmdTxUp.UseVisualStyleBackColor = True
        Me.cmdTxUp.Visible = False
        '
        'cmdTxDown
        '
        Me.cmdTxDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTxDown.Location = New System.Drawing.Point(500, 493)
        Me.cmdTxDown.Name = "cmdTxDown"
        Me.cmdTxDown.Size = New System.Drawing.Size(72, 25)
        Me.cmdTxDown.TabIndex = 4
        Me.cmdTxDown.Text = "Down"
        Me.cmdTxDown.UseVisualStyleBackColor = True
        Me.cmdTxDown.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSave.Location = New System.Drawing.Point(706, 493)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(82, 25)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save As"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Visible = False
        '
        'frmLogTexts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(884, 526)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdTxDown)
        Me.Controls.Add(Me.cmdTxUp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txLog)
        Me.Controls.Add(Me.lvLogs)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "frmLogTexts"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txLog As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lvLogs As ListView
    Friend WithEvents cmdTxUp As Button
    Friend WithEvents cmdTxDown As Button
    Friend WithEvents Logs As ColumnHeader
    Friend WithEvents Status As ColumnHeader
    Friend WithEvents cmdSave As Button
End Class
