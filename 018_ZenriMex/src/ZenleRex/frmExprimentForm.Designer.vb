Imports ZenriMex
Namespace Global.ZenleRex
Partial Class frmExprimentForm
    Inherits DevExpress.XtraEditors.XtraForm
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdChangeColumn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AxMAPIMessages1 As AxMSMAPI.AxMAPIMessages
    Friend WithEvents AxMAPISession1 As AxMSMAPI.AxMAPISession
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SimpleButton10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstTaskActions As System.Windows.Forms.ImageList
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmExprimentForm))
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdChangeColumn = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton9 = New DevExpress.XtraEditors.SimpleButton()
        Me.AxMAPIMessages1 = New AxMSMAPI.AxMAPIMessages()
        Me.AxMAPISession1 = New AxMSMAPI.AxMAPISession()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SimpleButton10 = New DevExpress.XtraEditors.SimpleButton()
        Me.imglstTaskActions = New System.Windows.Forms.ImageList(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(16, 32)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.TabIndex = 0
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(8, 160)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(88, 32)
        Me.SimpleButton2.TabIndex = 1
        Me.SimpleButton2.Text = "Openvault"
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Location = New System.Drawing.Point(16, 8)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.TabIndex = 3
        Me.SimpleButton3.Text = "SimpleButton3"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(16, 64)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(80, 24)
        Me.SimpleButton4.TabIndex = 5
        Me.SimpleButton4.Text = "SimpleButton4"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(16, 96)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(80, 24)
        Me.SimpleButton5.TabIndex = 6
        Me.SimpleButton5.Text = "Checkout"
        '
        'SimpleButton6
        '
        Me.SimpleButton6.Location = New System.Drawing.Point(16, 128)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(80, 24)
        Me.SimpleButton6.TabIndex = 7
        Me.SimpleButton6.Text = "Checkin"
        '
        'SimpleButton7
        '
        Me.SimpleButton7.Location = New System.Drawing.Point(128, 40)
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(96, 24)
        Me.SimpleButton7.TabIndex = 8
        Me.SimpleButton7.Text = "Undo Checkout"
        '
        'SimpleButton8
        '
        Me.SimpleButton8.Location = New System.Drawing.Point(144, 72)
        Me.SimpleButton8.Name = "SimpleButton8"
        Me.SimpleButton8.Size = New System.Drawing.Size(80, 24)
        Me.SimpleButton8.TabIndex = 9
        Me.SimpleButton8.Text = "Export"
        '
        'cmdChangeColumn
        '
        Me.cmdChangeColumn.Location = New System.Drawing.Point(128, 8)
        Me.cmdChangeColumn.Name = "cmdChangeColumn"
        Me.cmdChangeColumn.Size = New System.Drawing.Size(96, 24)
        Me.cmdChangeColumn.TabIndex = 10
        Me.cmdChangeColumn.Text = "Change Column"
        '
        'SimpleButton9
        '
        Me.SimpleButton9.Location = New System.Drawing.Point(136, 104)
        Me.SimpleButton9.Name = "SimpleButton9"
        Me.SimpleButton9.Size = New System.Drawing.Size(96, 24)
        Me.SimpleButton9.TabIndex = 11
        Me.SimpleButton9.Text = "Rule wizard"
        '
        'AxMAPIMessages1
        '
        Me.AxMAPIMessages1.Enabled = True
        Me.AxMAPIMessages1.Location = New System.Drawing.Point(264, 16)
        Me.AxMAPIMessages1.Name = "AxMAPIMessages1"
        Me.AxMAPIMessages1.OcxState = CType(resources.GetObject("AxMAPIMessages1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPIMessages1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPIMessages1.TabIndex = 14
        '
        'AxMAPISession1
        '
        Me.AxMAPISession1.Enabled = True
        Me.AxMAPISession1.Location = New System.Drawing.Point(264, 72)
        Me.AxMAPISession1.Name = "AxMAPISession1"
        Me.AxMAPISession1.OcxState = CType(resources.GetObject("AxMAPISession1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPISession1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPISession1.TabIndex = 15
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(128, 168)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 24)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "mailAsAttachement"
        '
        'SimpleButton10
        '
        Me.SimpleButton10.Location = New System.Drawing.Point(144, 136)
        Me.SimpleButton10.Name = "SimpleButton10"
        Me.SimpleButton10.Size = New System.Drawing.Size(80, 24)
        Me.SimpleButton10.TabIndex = 21
        Me.SimpleButton10.Text = "Export"
        '
        'imglstTaskActions
        '
        Me.imglstTaskActions.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imglstTaskActions.ImageSize = New System.Drawing.Size(28, 28)
        Me.imglstTaskActions.ImageStream = CType(resources.GetObject("imglstTaskActions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstTaskActions.TransparentColor = System.Drawing.SystemColors.ActiveBorder
        '
        'GridControl1
        '
        Me.GridControl1.EmbeddedNavigator.Name = ""
        Me.GridControl1.Location = New System.Drawing.Point(208, 216)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(104, 56)
        Me.GridControl1.TabIndex = 22
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'frmExprimentForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(336, 302)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.SimpleButton10)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.AxMAPISession1)
        Me.Controls.Add(Me.AxMAPIMessages1)
        Me.Controls.Add(Me.SimpleButton9)
        Me.Controls.Add(Me.cmdChangeColumn)
        Me.Controls.Add(Me.SimpleButton8)
        Me.Controls.Add(Me.SimpleButton7)
        Me.Controls.Add(Me.SimpleButton6)
        Me.Controls.Add(Me.SimpleButton5)
        Me.Controls.Add(Me.SimpleButton4)
        Me.Controls.Add(Me.SimpleButton3)
        Me.Controls.Add(Me.SimpleButton2)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Name = "frmExprimentForm"
        Me.Text = "frmExperimentForm"
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
