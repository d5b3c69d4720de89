Imports System.Windows.Forms
Partial Public Class DVSBProppage
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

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
    Friend WithEvents chkOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowOpen As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkOutlook = New System.Windows.Forms.CheckBox
        Me.chkShowOpen = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'chkOutlook
        '
        Me.chkOutlook.Location = New System.Drawing.Point(8, 32)
        Me.chkOutlook.Name = "chkOutlook"
        Me.chkOutlook.Size = New System.Drawing.Size(208, 24)
        Me.chkOutlook.TabIndex = 25
        Me.chkOutlook.Text = "Integrate Melranex with MS Outlook      "
        '
        'chkShowOpen
        '
        Me.chkShowOpen.Location = New System.Drawing.Point(8, 64)
        Me.chkShowOpen.Name = "chkShowOpen"
        Me.chkShowOpen.Size = New System.Drawing.Size(304, 32)
        Me.chkShowOpen.TabIndex = 26
        Me.chkShowOpen.Text = "Prompt for starting Melranex if required to process active Melranex filter rule" & _
        "s in Outlook "
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 24)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Melranex Small Business Edition-OL Settings"
        '
        'DVSBProppage
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkShowOpen)
        Me.Controls.Add(Me.chkOutlook)
        Me.Name = "DVSBProppage"
        Me.Size = New System.Drawing.Size(344, 112)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
