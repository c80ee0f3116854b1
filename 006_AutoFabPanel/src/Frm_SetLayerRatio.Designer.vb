<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetLayerRatio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetLayerRatio))
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtmapx = New System.Windows.Forms.TextBox()
        Me.lblgap_inn = New System.Windows.Forms.Label()
        Me.chkmap = New System.Windows.Forms.CheckBox()
        Me.txtmapy = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtinny = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtinnx = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkinn = New System.Windows.Forms.CheckBox()
        Me.txtouty = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtoutx = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkout = New System.Windows.Forms.CheckBox()
        Me.txtmasky = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtmaskx = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.txtsilky = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtsilkx = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.txtsaiy = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtsaix = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chksai = New System.Windows.Forms.CheckBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'mmenu
        '
        resources.ApplyResources(Me.mmenu, "mmenu")
        Me.mmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmenu_importrc})
        Me.mmenu.Name = "mmenu"
        '
        'mmenu_importrc
        '
        resources.ApplyResources(Me.mmenu_importrc, "mmenu_importrc")
        Me.mmenu_importrc.Name = "mmenu_importrc"
        '
        'txtmapx
        '
        resources.ApplyResources(Me.txtmapx, "txtmapx")
        Me.txtmapx.Name = "txtmapx"
        '
        'lblgap_inn
        '
        resources.ApplyResources(Me.lblgap_inn, "lblgap_inn")
        Me.lblgap_inn.Name = "lblgap_inn"
        '
        'chkmap
        '
        resources.ApplyResources(Me.chkmap, "chkmap")
        Me.chkmap.Name = "chkmap"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'txtmapy
        '
        resources.ApplyResources(Me.txtmapy, "txtmapy")
        Me.txtmapy.Name = "txtmapy"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtinny
        '
        resources.ApplyResources(Me.txtinny, "txtinny")
        Me.txtinny.Name = "txtinny"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtinnx
        '
        resources.ApplyResources(Me.txtinnx, "txtinnx")
        Me.txtinnx.Name = "txtinnx"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'chkinn
        '
        resources.ApplyResources(Me.chkinn, "chkinn")
        Me.chkinn.Name = "chkinn"
        Me.chkinn.UseVisualStyleBackColor = True
        '
        'txtouty
        '
        resources.ApplyResources(Me.txtouty, "txtouty")
        Me.txtouty.Name = "txtouty"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtoutx
        '
        resources.ApplyResources(Me.txtoutx, "txtoutx")
        Me.txtoutx.Name = "txtoutx"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'chkout
        '
        resources.ApplyResources(Me.chkout, "chkout")
        Me.chkout.Name = "chkout"
        Me.chkout.UseVisualStyleBackColor = True
        '
        'txtmasky
        '
        resources.ApplyResources(Me.txtmasky, "txtmasky")
        Me.txtmasky.Name = "txtmasky"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtmaskx
        '
        resources.ApplyResources(Me.txtmaskx, "txtmaskx")
        Me.txtmaskx.Name = "txtmaskx"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkmask
        '
        resources.ApplyResources(Me.chkmask, "chkmask")
        Me.chkmask.Name = "chkmask"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'txtsilky
        '
        resources.ApplyResources(Me.txtsilky, "txtsilky")
        Me.txtsilky.Name = "txtsilky"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'txtsilkx
        '
        resources.ApplyResources(Me.txtsilkx, "txtsilkx")
        Me.txtsilkx.Name = "txtsilkx"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'chksilk
        '
        resources.ApplyResources(Me.chksilk, "chksilk")
        Me.chksilk.Name = "chksilk"
        Me.chksilk.UseVisualStyleBackColor = True
        '
        'txtsaiy
        '
        resources.ApplyResources(Me.txtsaiy, "txtsaiy")
        Me.txtsaiy.Name = "txtsaiy"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'txtsaix
        '
        resources.ApplyResources(Me.txtsaix, "txtsaix")
        Me.txtsaix.Name = "txtsaix"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'chksai
        '
        resources.ApplyResources(Me.chksai, "chksai")
        Me.chksai.Name = "chksai"
        Me.chksai.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetLayerRatio
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.txtsaiy)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtsaix)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.txtsilky)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtsilkx)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.txtmasky)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtmaskx)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.txtouty)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtoutx)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.txtinny)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtinnx)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.txtmapy)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtmapx)
        Me.Controls.Add(Me.lblgap_inn)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetLayerRatio"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtmapx As System.Windows.Forms.TextBox
    Friend WithEvents lblgap_inn As System.Windows.Forms.Label
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents txtmapy As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtinny As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtinnx As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents txtouty As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtoutx As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents txtmasky As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtmaskx As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents txtsilky As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtsilkx As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents txtsaiy As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtsaix As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
