<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateKES
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateKES))
        Me.gbxIn = New System.Windows.Forms.GroupBox()
        Me.btnBrowseFolder = New System.Windows.Forms.Button()
        Me.btnBrowseFile = New System.Windows.Forms.Button()
        Me.tbxIn = New System.Windows.Forms.TextBox()
        Me.gbxOptions = New System.Windows.Forms.GroupBox()
        Me.cbxSub = New System.Windows.Forms.CheckBox()
        Me.cbxCompress = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.gbxStatus = New System.Windows.Forms.GroupBox()
        Me.tbxStatus = New System.Windows.Forms.TextBox()
        Me.axPageMan = New AxFILESYSTEMLib.AxPageManager()
        Me.axAccessImage = New AxACCESSIBLEIMAGELib.AxAccessibleImageCtrl()
        Me.axImgProc = New AxIMAGEPROCESSORLib.AxImageProcessor()
        Me.gbxIn.SuspendLayout()
        Me.gbxOptions.SuspendLayout()
        Me.gbxStatus.SuspendLayout()
        CType(Me.axPageMan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.axAccessImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.axImgProc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxIn
        '
        Me.gbxIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxIn.Controls.Add(Me.btnBrowseFolder)
        Me.gbxIn.Controls.Add(Me.btnBrowseFile)
        Me.gbxIn.Controls.Add(Me.tbxIn)
        Me.gbxIn.Location = New System.Drawing.Point(18, 19)
        Me.gbxIn.Name = "gbxIn"
        Me.gbxIn.Size = New System.Drawing.Size(663, 82)
        Me.gbxIn.TabIndex = 0
        Me.gbxIn.TabStop = False
        Me.gbxIn.Text = "&KES File or Folder to be Updated"
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseFolder.Location = New System.Drawing.Point(531, 50)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.Size = New System.Drawing.Size(126, 26)
        Me.btnBrowseFolder.TabIndex = 2
        Me.btnBrowseFolder.Text = "Browse for a Fo&lder..."
        Me.btnBrowseFolder.UseVisualStyleBackColor = True
        '
        'btnBrowseFile
        '
        Me.btnBrowseFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseFile.Location = New System.Drawing.Point(531, 15)
        Me.btnBrowseFile.Name = "btnBrowseFile"
        Me.btnBrowseFile.Size = New System.Drawing.Size(126, 26)
        Me.btnBrowseFile.TabIndex = 1
        Me.btnBrowseFile.Text = "&Browse for a File..."
        Me.btnBrowseFile.UseVisualStyleBackColor = True
        '
        'tbxIn
        '
        Me.tbxIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxIn.Location = New System.Drawing.Point(6, 19)
        Me.tbxIn.Name = "tbxIn"
        Me.tbxIn.Size = New System.Drawing.Size(513, 20)
        Me.tbxIn.TabIndex = 0
        '
        'gbxOptions
        '
        Me.gbxOptions.Controls.Add(Me.cbxSub)
        Me.gbxOptions.Controls.Add(Me.cbxCompress)
        Me.gbxOptions.Location = New System.Drawing.Point(18, 120)
        Me.gbxOptions.Name = "gbxOptions"
        Me.gbxOptions.Size = New System.Drawing.Size(340, 52)
        Me.gbxOptions.TabIndex = 1
        Me.gbxOptions.TabStop = False
        Me.gbxOptions.Text = "&Options"
        '
        'cbxSub
        '
        Me.cbxSub.AutoSize = True
        Me.cbxSub.Location = New System.Drawing.Point(145, 22)
        Me.cbxSub.Name = "cbxSub"
        Me.cbxSub.Size = New System.Drawing.Size(159, 17)
        Me.cbxSub.TabIndex = 2
        Me.cbxSub.Text = "&Look through Subdirectories"
        Me.cbxSub.UseVisualStyleBackColor = True
        '
        'cbxCompress
        '
        Me.cbxCompress.AutoSize = True
        Me.cbxCompress.Location = New System.Drawing.Point(10, 22)
        Me.cbxCompress.Name = "cbxCompress"
        Me.cbxCompress.Size = New System.Drawing.Size(109, 17)
        Me.cbxCompress.TabIndex = 1
        Me.cbxCompress.Text = "Co&mpress Images"
        Me.cbxCompress.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(257, 190)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(119, 29)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'gbxStatus
        '
        Me.gbxStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxStatus.Controls.Add(Me.tbxStatus)
        Me.gbxStatus.Location = New System.Drawing.Point(18, 232)
        Me.gbxStatus.Name = "gbxStatus"
        Me.gbxStatus.Size = New System.Drawing.Size(662, 96)
        Me.gbxStatus.TabIndex = 3
        Me.gbxStatus.TabStop = False
        Me.gbxStatus.Text = "&Status"
        '
        'tbxStatus
        '
        Me.tbxStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxStatus.Location = New System.Drawing.Point(6, 20)
        Me.tbxStatus.Multiline = True
        Me.tbxStatus.Name = "tbxStatus"
        Me.tbxStatus.ReadOnly = True
        Me.tbxStatus.Size = New System.Drawing.Size(650, 62)
        Me.tbxStatus.TabIndex = 0
        '
        'axPageMan
        '
        Me.axPageMan.Enabled = True
        Me.axPageMan.Location = New System.Drawing.Point(28, 184)
        Me.axPageMan.Name = "axPageMan"
        Me.axPageMan.OcxState = CType(resources.GetObject("axPageMan.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axPageMan.Size = New System.Drawing.Size(32, 25)
        Me.axPageMan.TabIndex = 4
        Me.axPageMan.TabStop = False
        '
        'axAccessImage
        '
        Me.axAccessImage.Enabled = True
        Me.axAccessImage.Location = New System.Drawing.Point(76, 186)
        Me.axAccessImage.Name = "axAccessImage"
        Me.axAccessImage.OcxState = CType(resources.GetObject("axAccessImage.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axAccessImage.Size = New System.Drawing.Size(29, 22)
        Me.axAccessImage.TabIndex = 5
        Me.axAccessImage.TabStop = False
        Me.axAccessImage.Visible = False
        '
        'axImgProc
        '
        Me.axImgProc.Enabled = True
        Me.axImgProc.Location = New System.Drawing.Point(163, 186)
        Me.axImgProc.Name = "axImgProc"
        Me.axImgProc.OcxState = CType(resources.GetObject("axImgProc.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axImgProc.Size = New System.Drawing.Size(29, 20)
        Me.axImgProc.TabIndex = 7
        '
        'frmUpdateKES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 341)
        Me.Controls.Add(Me.axImgProc)
        Me.Controls.Add(Me.axAccessImage)
        Me.Controls.Add(Me.axPageMan)
        Me.Controls.Add(Me.gbxStatus)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbxOptions)
        Me.Controls.Add(Me.gbxIn)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdateKES"
        Me.Text = "UpdateKES"
        Me.gbxIn.ResumeLayout(False)
        Me.gbxIn.PerformLayout()
        Me.gbxOptions.ResumeLayout(False)
        Me.gbxOptions.PerformLayout()
        Me.gbxStatus.ResumeLayout(False)
        Me.gbxStatus.PerformLayout()
        CType(Me.axPageMan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.axAccessImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.axImgProc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxIn As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowseFolder As System.Windows.Forms.Button
    Friend WithEvents btnBrowseFile As System.Windows.Forms.Button
    Friend WithEvents tbxIn As System.Windows.Forms.TextBox
    Friend WithEvents gbxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cbxSub As System.Windows.Forms.CheckBox
    Friend WithEvents cbxCompress As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents gbxStatus As System.Windows.Forms.GroupBox
    Friend WithEvents tbxStatus As System.Windows.Forms.TextBox
    Friend WithEvents axPageMan As AxFILESYSTEMLib.AxPageManager
    Friend WithEvents axAccessImage As AxACCESSIBLEIMAGELib.AxAccessibleImageCtrl
    Friend WithEvents axImgProc As AxIMAGEPROCESSORLib.AxImageProcessor
End Class
