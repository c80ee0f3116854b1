<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetPin_Mask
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetPin_Mask))
        Me.txtapersize = New System.Windows.Forms.TextBox()
        Me.lblapersize = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.lblpinshape = New System.Windows.Forms.Label()
        Me.btnsave_inner = New System.Windows.Forms.Button()
        Me.optdonut1 = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.optround = New System.Windows.Forms.RadioButton()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.optdonut2 = New System.Windows.Forms.RadioButton()
        Me.txtpinholesize = New System.Windows.Forms.TextBox()
        Me.lblpinholesize = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtapersize
        '
        resources.ApplyResources(Me.txtapersize, "txtapersize")
        Me.txtapersize.Name = "txtapersize"
        '
        'lblapersize
        '
        resources.ApplyResources(Me.lblapersize, "lblapersize")
        Me.lblapersize.Name = "lblapersize"
        '
        'dropunit
        '
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2")})
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.Name = "dropunit"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'lblpinshape
        '
        resources.ApplyResources(Me.lblpinshape, "lblpinshape")
        Me.lblpinshape.Name = "lblpinshape"
        '
        'btnsave_inner
        '
        Me.btnsave_inner.Image = My.Resources.Resources.btnsave
        resources.ApplyResources(Me.btnsave_inner, "btnsave_inner")
        Me.btnsave_inner.Name = "btnsave_inner"
        Me.btnsave_inner.UseVisualStyleBackColor = True
        '
        'optdonut1
        '
        resources.ApplyResources(Me.optdonut1, "optdonut1")
        Me.optdonut1.Name = "optdonut1"
        Me.optdonut1.TabStop = True
        Me.optdonut1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.PIN2
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.PIN5
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'optround
        '
        resources.ApplyResources(Me.optround, "optround")
        Me.optround.Name = "optround"
        Me.optround.TabStop = True
        Me.optround.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.PIN2
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'optdonut2
        '
        resources.ApplyResources(Me.optdonut2, "optdonut2")
        Me.optdonut2.Name = "optdonut2"
        Me.optdonut2.TabStop = True
        Me.optdonut2.UseVisualStyleBackColor = True
        '
        'txtpinholesize
        '
        resources.ApplyResources(Me.txtpinholesize, "txtpinholesize")
        Me.txtpinholesize.Name = "txtpinholesize"
        '
        'lblpinholesize
        '
        resources.ApplyResources(Me.lblpinholesize, "lblpinholesize")
        Me.lblpinholesize.Name = "lblpinholesize"
        '
        'Frm_SetPin_Mask
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtpinholesize)
        Me.Controls.Add(Me.lblpinholesize)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.optdonut2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.optround)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.optdonut1)
        Me.Controls.Add(Me.btnsave_inner)
        Me.Controls.Add(Me.lblpinshape)
        Me.Controls.Add(Me.txtapersize)
        Me.Controls.Add(Me.lblapersize)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetPin_Mask"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtapersize As System.Windows.Forms.TextBox
    Friend WithEvents lblapersize As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lblpinshape As System.Windows.Forms.Label
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
    Friend WithEvents optdonut1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents optround As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents optdonut2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtpinholesize As System.Windows.Forms.TextBox
    Friend WithEvents lblpinholesize As System.Windows.Forms.Label
End Class
