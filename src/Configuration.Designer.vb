<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Configuration
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnDecFast = New System.Windows.Forms.Button()
        Me.BtnIncFast = New System.Windows.Forms.Button()
        Me.BtnInc = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.BtnDec = New System.Windows.Forms.Button()
        Me.LVParameterGroup = New Priletor.ListView_NoFlicker()
        Me.LVParameters = New Priletor.ListView_NoFlicker()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(283, 34)
        Me.Panel1.TabIndex = 110
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 286.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 355)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(575, 40)
        Me.TableLayoutPanel3.TabIndex = 110
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.BtnDecFast)
        Me.Panel3.Controls.Add(Me.BtnIncFast)
        Me.Panel3.Controls.Add(Me.BtnDec)
        Me.Panel3.Controls.Add(Me.BtnInc)
        Me.Panel3.Location = New System.Drawing.Point(292, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(280, 34)
        Me.Panel3.TabIndex = 111
        '
        'BtnDecFast
        '
        Me.BtnDecFast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDecFast.Image = My.Resources.DoubleLeftArrowt
        Me.BtnDecFast.Location = New System.Drawing.Point(4, 3)
        Me.BtnDecFast.Name = "BtnDecFast"
        Me.BtnDecFast.Size = New System.Drawing.Size(64, 28)
        Me.BtnDecFast.TabIndex = 105
        Me.BtnDecFast.TabStop = False
        Me.BtnDecFast.UseVisualStyleBackColor = True
        '
        'BtnIncFast
        '
        Me.BtnIncFast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnIncFast.Image = My.Resources.DoubleRightArrowt
        Me.BtnIncFast.Location = New System.Drawing.Point(214, 3)
        Me.BtnIncFast.Name = "BtnIncFast"
        Me.BtnIncFast.Size = New System.Drawing.Size(64, 28)
        Me.BtnIncFast.TabIndex = 104
        Me.BtnIncFast.TabStop = False
        Me.BtnIncFast.UseVisualStyleBackColor = True
        '
        'BtnInc
        '
        Me.BtnInc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnInc.Image = My.Resources.Rightarrowt
        Me.BtnInc.Location = New System.Drawing.Point(144, 3)
        Me.BtnInc.Name = "BtnInc"
        Me.BtnInc.Size = New System.Drawing.Size(64, 28)
        Me.BtnInc.TabIndex = 106
        Me.BtnInc.TabStop = False
        Me.BtnInc.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LVParameterGroup)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LVParameters)
        Me.SplitContainer1.Size = New System.Drawing.Size(569, 349)
        Me.SplitContainer1.SplitterDistance = 189
        Me.SplitContainer1.TabIndex = 111
        '
        'BtnDec
        '
        Me.BtnDec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDec.Image = My.Resources.Leftarrowt
        Me.BtnDec.Location = New System.Drawing.Point(74, 3)
        Me.BtnDec.Name = "BtnDec"
        Me.BtnDec.Size = New System.Drawing.Size(64, 28)
        Me.BtnDec.TabIndex = 107
        Me.BtnDec.TabStop = False
        Me.BtnDec.UseVisualStyleBackColor = True
        '
        'LVParameterGroup
        '
        Me.LVParameterGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVParameterGroup.FullRowSelect = True
        Me.LVParameterGroup.GridLines = True
        Me.LVParameterGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVParameterGroup.Location = New System.Drawing.Point(0, 0)
        Me.LVParameterGroup.MultiSelect = False
        Me.LVParameterGroup.Name = "LVParameterGroup"
        Me.LVParameterGroup.Size = New System.Drawing.Size(189, 349)
        Me.LVParameterGroup.TabIndex = 2
        Me.LVParameterGroup.UseCompatibleStateImageBehavior = False
        Me.LVParameterGroup.View = System.Windows.Forms.View.Details
        '
        'LVParameters
        '
        Me.LVParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVParameters.FullRowSelect = True
        Me.LVParameters.GridLines = True
        Me.LVParameters.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVParameters.Location = New System.Drawing.Point(0, 0)
        Me.LVParameters.MultiSelect = False
        Me.LVParameters.Name = "LVParameters"
        Me.LVParameters.Size = New System.Drawing.Size(376, 349)
        Me.LVParameters.TabIndex = 1
        Me.LVParameters.UseCompatibleStateImageBehavior = False
        Me.LVParameters.View = System.Windows.Forms.View.Details
        '
        'Configuration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.DoubleBuffered = True
        Me.Name = "Configuration"
        Me.Size = New System.Drawing.Size(575, 398)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnInc As System.Windows.Forms.Button
    Friend WithEvents BtnIncFast As System.Windows.Forms.Button
    Friend WithEvents BtnDecFast As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LVParameters As Priletor.ListView_NoFlicker
    Friend WithEvents LVParameterGroup As Priletor.ListView_NoFlicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnDec As System.Windows.Forms.Button

End Class
