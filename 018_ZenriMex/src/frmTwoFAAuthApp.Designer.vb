<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTwoFAAuthApp
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTwoFAAuthApp))
        Dim QrCodeGenerator2 As DevExpress.XtraPrinting.BarCode.QRCodeGenerator = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblQRCODE = New DevExpress.XtraEditors.LabelControl()
        Me.lblQRmanual = New DevExpress.XtraEditors.LabelControl()
        Me.BarCodeControlQR = New DevExpress.XtraEditors.BarCodeControl()
        Me.lblVerify = New DevExpress.XtraEditors.LabelControl()
        Me.btnverify = New DevExpress.XtraEditors.SimpleButton()
        Me.txtCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Panel1)
        Me.PanelControl1.Controls.Add(Me.BarCodeControlQR)
        Me.PanelControl1.Controls.Add(Me.lblVerify)
        Me.PanelControl1.Controls.Add(Me.btnverify)
        Me.PanelControl1.Controls.Add(Me.txtCode)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblQRCODE)
        Me.Panel1.Controls.Add(Me.lblQRmanual)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblQRCODE
        '
        Me.lblQRCODE.Appearance.Font = CType(resources.GetObject("lblQRCODE.Appearance.Font"), System.Drawing.Font)
        Me.lblQRCODE.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblQRCODE, "lblQRCODE")
        Me.lblQRCODE.Name = "lblQRCODE"
        '
        'lblQRmanual
        '
        Me.lblQRmanual.Appearance.Font = CType(resources.GetObject("lblQRmanual.Appearance.Font"), System.Drawing.Font)
        Me.lblQRmanual.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblQRmanual, "lblQRmanual")
        Me.lblQRmanual.Name = "lblQRmanual"
        '
        'BarCodeControlQR
        '
        Me.BarCodeControlQR.AutoModule = True
        Me.BarCodeControlQR.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarCodeControlQR.HorizontalAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BarCodeControlQR.HorizontalTextAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.BarCodeControlQR, "BarCodeControlQR")
        Me.BarCodeControlQR.Module = 4.0R
        Me.BarCodeControlQR.Name = "BarCodeControlQR"
        Me.BarCodeControlQR.ShowText = False
        QrCodeGenerator2.CompactionMode = DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.Byte
        QrCodeGenerator2.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Version1
        Me.BarCodeControlQR.Symbology = QrCodeGenerator2
        Me.BarCodeControlQR.VerticalAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BarCodeControlQR.VerticalTextAlignment = DevExpress.Utils.VertAlignment.Center
        '
        'lblVerify
        '
        resources.ApplyResources(Me.lblVerify, "lblVerify")
        Me.lblVerify.Name = "lblVerify"
        '
        'btnverify
        '
        resources.ApplyResources(Me.btnverify, "btnverify")
        Me.btnverify.Name = "btnverify"
        '
        'txtCode
        '
        resources.ApplyResources(Me.txtCode, "txtCode")
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.Mask.EditMask = resources.GetString("txtCode.Properties.Mask.EditMask")
        Me.txtCode.Properties.Mask.MaskType = CType(resources.GetObject("txtCode.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.txtCode.Properties.MaxLength = 6
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'frmTwoFAAuthApp
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTwoFAAuthApp"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblVerify As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnverify As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblQRmanual As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarCodeControlQR As DevExpress.XtraEditors.BarCodeControl
    Friend WithEvents lblQRCODE As DevExpress.XtraEditors.LabelControl
End Class
