<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PL
    Inherits VBLibrary.VB6UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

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

    'Required by the UserControl Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the UserControl Designer
    'It can be modified using the UserControl Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PL))
        Me.cmdPickUp = New VBLibrary.VB6CommandButton
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPickUp
        '
        Me.cmdPickUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPickUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPickUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPickUp.Image = CType(resources.GetObject("cmdPickUp.Image"), System.Drawing.Image)
        Me.cmdPickUp.Location = New System.Drawing.Point(0, 0)
        Me.cmdPickUp.Name = "cmdPickUp"
        Me.cmdPickUp.Picture = CType(resources.GetObject("cmdPickUp.Picture"), System.Drawing.Image)
        Me.cmdPickUp.Size = New System.Drawing.Size(22, 22)
        Me.cmdPickUp.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdPickUp.TabIndex = 0
        Me.cmdPickUp.UseVisualStyleBackColor = False
        '
        'PL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.cmdPickUp)
        Me.InvisibleAtRuntime = True
        Me.KeyPreview = True
        Me.Name = "PL"
        Me.Size = New System.Drawing.Size(27, 28)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmdPickUp As VBLibrary.VB6CommandButton
End Class
